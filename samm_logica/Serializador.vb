Namespace samm_logica

    ''' <summary>
    ''' Drafts of unsaved records: an object is written to &lt;carpeta&gt;&lt;nombre&gt;.dat and read back
    ''' as the same type. The file is XML: a "borrador" element naming the type, holding the
    ''' object's fields as DataContractSerializer writes a &lt;Serializable&gt; type (the same on
    ''' .NET Framework and .NET).
    ''' </summary>
    Public Class Serializador

        Private Const c_str_raiz As String = "borrador"
        Private Const c_str_tipo As String = "tipo"

        Public Sub New()
        End Sub

        ''' <summary>Writes the object to p_str_carpeta &amp; p_str_nombre &amp; ".dat" (the folder is created if missing). "" = done, else the error text.</summary>
        Public Function f_str_serializar(ByVal p_str_carpeta As String, ByVal p_str_nombre As String, ByVal p_obj As Object) As String
            Try
                Directory.CreateDirectory(p_str_carpeta)
                Dim v_typ As Type = p_obj.GetType()
                Using v_xml As System.Xml.XmlWriter = System.Xml.XmlWriter.Create(p_str_carpeta & p_str_nombre & ".dat", New System.Xml.XmlWriterSettings With {.Indent = True})
                    v_xml.WriteStartElement(c_str_raiz)
                    v_xml.WriteAttributeString(c_str_tipo, v_typ.FullName & ", " & v_typ.Assembly.GetName().Name)
                    Dim v_dcs As New System.Runtime.Serialization.DataContractSerializer(v_typ)
                    v_dcs.WriteObject(v_xml, p_obj)
                    v_xml.WriteEndElement()
                End Using
                Return ""
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

        ''' <summary>Reads back the object written by f_str_serializar, as its own type.</summary>
        Public Function f_bol_desSerializar(ByVal p_str_ruta As String) As Object
            Using v_xml As System.Xml.XmlReader = System.Xml.XmlReader.Create(p_str_ruta)
                v_xml.MoveToContent()
                Dim v_typ As Type = Type.GetType(v_xml.GetAttribute(c_str_tipo), True)
                v_xml.ReadStartElement(c_str_raiz)
                v_xml.MoveToContent()
                Return New System.Runtime.Serialization.DataContractSerializer(v_typ).ReadObject(v_xml)
            End Using
        End Function

    End Class

End Namespace
