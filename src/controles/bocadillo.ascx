<%@ Control Language="C#" AutoEventWireup="false" Inherits="controles_general_bocadillo" %>
<div id="tbl_bocadillo" onclick="ocultar('tbl_bocadillo')"></div>
