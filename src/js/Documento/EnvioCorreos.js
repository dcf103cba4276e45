// Mail sending of documents: registered by the document forms; no function of it is called yet.
