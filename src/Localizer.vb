''' <summary>
''' Turns English caption keys into the text shown for the current language. Translate looks the key
''' up in a fixed table whose arrays hold the Spanish caption first and the Italian second, then
''' picks an element by comparing AppState._language with two StringLookup values. Unknown keys and
''' any other language token give the key back unchanged, so English needs no entries. GetText is a
''' second entry point to the same lookup.
''' </summary>
Friend Module Localizer

    'SPANISH AND ITALIAN CAPTIONS OF THE TEXTS THE PROGRAM SHOWS; ENGLISH IS THE KEY ITSELF
    Private ReadOnly _captions As New Dictionary(Of String, String()) From {
        {"File", {"Archivo", "File"}},
        {"Open", {"Abrir", "Apri"}},
        {"Exit", {"Salir", "Esci"}},
        {"Tools", {"Herramientas", "Strumenti"}},
        {"Options", {"Opciones", "Opzioni"}},
        {"English", {"Inglés", "Inglese"}},
        {"Spanish", {"Español", "Spagnolo"}},
        {"Italian", {"Italiano", "Italiano"}},
        {"Help", {"Ayuda", "Aiuto"}},
        {"About", {"Acerca de", "Informazioni"}},
        {"New table", {"Nueva tabla", "Nuova tabella"}},
        {"Edit table", {"Editar tabla", "Modifica tabella"}},
        {"Rename table", {"Renombrar tabla", "Rinomina tabella"}},
        {"Delete table", {"Eliminar tabla", "Elimina tabella"}},
        {"New table link", {"Nuevo enlace de tabla", "Nuovo collegamento tabella"}},
        {"Delete table link", {"Eliminar enlace de tabla", "Elimina collegamento tabella"}},
        {"Print", {"Imprimir", "Stampa"}},
        {"Print list", {"Imprimir lista", "Stampa elenco"}},
        {"Preview", {"Vista previa", "Anteprima"}},
        {"Page setup", {"Configurar página", "Imposta pagina"}},
        {"View", {"Vista", "Vista"}},
        {"Icons", {"Iconos", "Icone"}},
        {"Small icons (groups)", {"Iconos pequeños (grupos)", "Icone piccole (gruppi)"}},
        {"Small icons", {"Iconos pequeños", "Icone piccole"}},
        {"List", {"Lista", "Elenco"}},
        {"Filter", {"Filtrar", "Filtra"}},
        {"New record", {"Nuevo registro", "Nuovo record"}},
        {"Edit record", {"Editar registro", "Modifica record"}},
        {"Delete record", {"Eliminar registro", "Elimina record"}},
        {"Relation", {"Relación", "Relazione"}},
        {"New element link", {"Nuevo enlace de elemento", "Nuovo collegamento elemento"}},
        {"Delete element link", {"Eliminar enlace de elemento", "Elimina collegamento elemento"}},
        {"Edit element record", {"Editar registro de elemento", "Modifica record elemento"}},
        {"New field and link", {"Nuevo campo y enlace", "Nuovo campo e collegamento"}},
        {"Table name", {"Nombre de la tabla", "Nome tabella"}},
        {"Field name", {"Nombre del campo", "Nome campo"}},
        {"New name", {"Nuevo nombre", "Nuovo nome"}},
        {"Link table", {"Enlazar tabla", "Collega tabella"}},
        {"Unlink table", {"Desenlazar tabla", "Scollega tabella"}},
        {"Choose a record", {"Elija un registro", "Scegli un record"}},
        {"OK", {"Aceptar", "OK"}},
        {"Cancel", {"Cancelar", "Annulla"}}
    }

    'THE CAPTION OF KEY IN THE LANGUAGE THAT AppState._language HOLDS
    Public Function Translate(ByVal key As String) As String
        Dim captions As String() = Nothing
        If _captions.TryGetValue(key, captions) Then
            ' The token stored by the Spanish menu handler selects element 0 and the one stored by
            ' the Italian handler selects element 1, because both sides call
            ' StringLookup.GetString with the same argument.
            If AppState._language = StringLookup.GetString("ZLO") Then
                Return captions(0)
            ElseIf AppState._language = StringLookup.GetString("VK^") Then
                Return captions(1)
            End If
        End If
        ' Reached for keys missing from the table and for a language token equal to neither
        ' lookup.
        Return key
    End Function

    Public Function GetText(ByVal key As String) As String
        Return Translate(key)
    End Function

End Module
