Imports System.IO
Imports System.Text
Imports System.Xml

Namespace Talsaro.Library

    ''' <summary>
    ''' An XmlReader over a CSV file, for XmlDocument.Load: the file becomes
    ''' &lt;RootName&gt;&lt;RowName&gt;&lt;column&gt;value&lt;/column&gt;...&lt;/RowName&gt;...&lt;/RootName&gt;.
    ''' Columns are named from the first row when FirstRowHasColumnNames is set (made valid as XML
    ''' names), otherwise column1, column2... Fields are split on separator; a field in double quotes
    ''' may hold the separator, line breaks and doubled quotes. The file is read on the first Read,
    ''' so the properties are set before Load.
    ''' </summary>
    Public Class XmlCsvReader
        Inherits XmlReader

        ''' <summary>
        ''' These four properties are read only inside Inner, on its first call. The built reader is
        ''' then cached, so changing them afterwards has no effect.
        ''' </summary>
        Public Property FirstRowHasColumnNames As Boolean = False
        Public Property RootName As String = "root"
        Public Property RowName As String = "row"
        Public Property separator As Char = ","c

        Private ReadOnly _sPath As String
        ''' <summary>
        ''' The same name table goes to the XmlDocument built in Inner and is returned by NameTable,
        ''' so names added while building match the ones the loading document looks up.
        ''' </summary>
        Private ReadOnly _oNameTable As XmlNameTable
        ''' <summary>
        ''' This stays Nothing until something calls Inner, and ReadState reports Initial while it
        ''' is Nothing.
        ''' </summary>
        Private _oReader As XmlReader

        Public Sub New(ByVal v_oLocation As Uri, ByVal v_oNameTable As XmlNameTable)
            Me.New(If(v_oLocation.IsFile, v_oLocation.LocalPath, v_oLocation.ToString()), v_oNameTable)
        End Sub

        Public Sub New(ByVal v_sPath As String, ByVal v_oNameTable As XmlNameTable)
            _sPath = v_sPath
            ' When no name table is given, a new one is used.
            _oNameTable = If(v_oNameTable, New NameTable())
        End Sub

        ''' <summary>
        ''' Parses the whole file once into an XmlDocument and caches an XmlNodeReader over it.
        ''' Every override except ReadState, NameTable and Close goes through here, so the first
        ''' call to any of them reads the file, not only Read.
        ''' </summary>
        Private Function Inner() As XmlReader
            If _oReader Is Nothing Then
                Dim oDoc As New XmlDocument(_oNameTable)
                Dim oRoot As XmlElement = oDoc.AppendChild(oDoc.CreateElement(XmlConvert.EncodeLocalName(RootName)))
                Dim lstRows As List(Of List(Of String))
                ' The system ANSI code page is used unless the file starts with a byte order mark,
                ' which overrides it.
                Using oStream As New StreamReader(_sPath, Encoding.Default, True)
                    lstRows = ParseCsv(oStream.ReadToEnd())
                End Using
                Dim lstNames As New List(Of String)
                ' A blank header gets its position as its name, so headers "Name", "", "Qty" give
                ' Name, column2, Qty. Other headers are encoded, so "Part No" becomes
                ' Part_x0020_No, and repeated headers give repeated element names.
                If FirstRowHasColumnNames AndAlso lstRows.Count > 0 Then
                    For Each sHeader As String In lstRows(0)
                        lstNames.Add(If(sHeader.Trim() = "", "column" & (lstNames.Count + 1), XmlConvert.EncodeLocalName(sHeader.Trim())))
                    Next
                    ' The header row is removed so that it does not also become a data row.
                    lstRows.RemoveAt(0)
                End If
                For Each lstFields As List(Of String) In lstRows
                    Dim oRow As XmlElement = oRoot.AppendChild(oDoc.CreateElement(XmlConvert.EncodeLocalName(RowName)))
                    For i As Integer = 0 To lstFields.Count - 1
                        ' A row longer than the header adds names, and later rows keep them:
                        ' header a,b with row 1,2,3 gives a, b, column3. A shorter row only
                        ' produces the elements for the fields it has.
                        If i >= lstNames.Count Then lstNames.Add("column" & (i + 1))
                        ' InnerText escapes the field, so markup characters in the CSV stay as
                        ' text.
                        oRow.AppendChild(oDoc.CreateElement(lstNames(i))).InnerText = lstFields(i)
                    Next
                Next
                _oReader = New XmlNodeReader(oDoc)
            End If
            Return _oReader
        End Function

        ''' <summary>
        ''' Rows of fields; blank lines are skipped.
        ''' </summary>
        Private Function ParseCsv(ByVal sText As String) As List(Of List(Of String))
            ' Reads character by character with two flags. bQuoted means the position is inside
            ' quotes, and bRowHasText means the line has content even if all its fields are empty,
            ' so ",," gives three empty fields. For example, a,"b,c" followed by CRLF gives the
            ' row {"a", "b,c"}.
            Dim lstRows As New List(Of List(Of String))
            Dim lstFields As New List(Of String)
            Dim sbField As New StringBuilder
            Dim bQuoted As Boolean = False
            Dim bRowHasText As Boolean = False
            Dim i As Integer = 0
            While i < sText.Length
                Dim c As Char = sText(i)
                If bQuoted Then
                    ' A doubled quote inside quotes adds one quote and skips the second.
                    If c = """"c AndAlso i + 1 < sText.Length AndAlso sText(i + 1) = """"c Then
                        sbField.Append(""""c) : i += 1
                    ElseIf c = """"c Then
                        ' Characters after the closing quote and before the next separator are
                        ' appended to the same field.
                        bQuoted = False
                    Else
                        sbField.Append(c)
                    End If
                ElseIf c = """"c AndAlso sbField.Length = 0 Then
                    bQuoted = True : bRowHasText = True
                ElseIf c = separator Then
                    lstFields.Add(sbField.ToString()) : sbField.Clear() : bRowHasText = True
                ElseIf c = ControlChars.Cr OrElse c = ControlChars.Lf Then
                    ' CRLF counts as one line break, and a lone CR or LF also ends the row.
                    If c = ControlChars.Cr AndAlso i + 1 < sText.Length AndAlso sText(i + 1) = ControlChars.Lf Then i += 1
                    ' A line with no text, quote or separator adds no row, which is how blank
                    ' lines are skipped.
                    If bRowHasText OrElse sbField.Length > 0 Then
                        lstFields.Add(sbField.ToString()) : lstRows.Add(lstFields)
                    End If
                    ' The row's field list is replaced, not cleared, because the previous list is
                    ' now held in lstRows.
                    lstFields = New List(Of String) : sbField.Clear() : bRowHasText = False
                Else
                    sbField.Append(c) : bRowHasText = True
                End If
                i += 1
            End While
            ' The last row is kept even when the file does not end with a line break.
            If bRowHasText OrElse sbField.Length > 0 Then
                lstFields.Add(sbField.ToString()) : lstRows.Add(lstFields)
            End If
            Return lstRows
        End Function

        Public Overrides ReadOnly Property ReadState As ReadState
            Get
                ' Reports Initial without building the document, so checking the state does not
                ' read the file.
                If _oReader Is Nothing Then Return ReadState.Initial
                Return _oReader.ReadState
            End Get
        End Property
        Public Overrides ReadOnly Property NameTable As XmlNameTable
            Get
                Return _oNameTable
            End Get
        End Property
        Public Overrides Function Read() As Boolean
            Return Inner().Read()
        End Function
        Public Overrides Sub Close()
            ' Before the first read there is nothing to close, and the file is not parsed.
            If _oReader IsNot Nothing Then _oReader.Close()
        End Sub

        Public Overrides ReadOnly Property AttributeCount As Integer
            Get
                Return Inner().AttributeCount
            End Get
        End Property
        Public Overrides ReadOnly Property BaseURI As String
            Get
                Return Inner().BaseURI
            End Get
        End Property
        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return Inner().Depth
            End Get
        End Property
        Public Overrides ReadOnly Property EOF As Boolean
            Get
                Return Inner().EOF
            End Get
        End Property
        Public Overrides ReadOnly Property IsEmptyElement As Boolean
            Get
                Return Inner().IsEmptyElement
            End Get
        End Property
        Public Overrides ReadOnly Property LocalName As String
            Get
                Return Inner().LocalName
            End Get
        End Property
        Public Overrides ReadOnly Property NamespaceURI As String
            Get
                Return Inner().NamespaceURI
            End Get
        End Property
        Public Overrides ReadOnly Property NodeType As XmlNodeType
            Get
                Return Inner().NodeType
            End Get
        End Property
        Public Overrides ReadOnly Property Prefix As String
            Get
                Return Inner().Prefix
            End Get
        End Property
        Public Overrides ReadOnly Property Value As String
            Get
                Return Inner().Value
            End Get
        End Property
        Public Overrides Function GetAttribute(ByVal i As Integer) As String
            Return Inner().GetAttribute(i)
        End Function
        Public Overrides Function GetAttribute(ByVal name As String) As String
            Return Inner().GetAttribute(name)
        End Function
        Public Overrides Function GetAttribute(ByVal name As String, ByVal namespaceURI As String) As String
            Return Inner().GetAttribute(name, namespaceURI)
        End Function
        Public Overrides Function LookupNamespace(ByVal prefix As String) As String
            Return Inner().LookupNamespace(prefix)
        End Function
        Public Overrides Function MoveToAttribute(ByVal name As String) As Boolean
            Return Inner().MoveToAttribute(name)
        End Function
        Public Overrides Function MoveToAttribute(ByVal name As String, ByVal ns As String) As Boolean
            Return Inner().MoveToAttribute(name, ns)
        End Function
        Public Overrides Function MoveToElement() As Boolean
            Return Inner().MoveToElement()
        End Function
        Public Overrides Function MoveToFirstAttribute() As Boolean
            Return Inner().MoveToFirstAttribute()
        End Function
        Public Overrides Function MoveToNextAttribute() As Boolean
            Return Inner().MoveToNextAttribute()
        End Function
        Public Overrides Function ReadAttributeValue() As Boolean
            Return Inner().ReadAttributeValue()
        End Function
        Public Overrides Sub ResolveEntity()
            Inner().ResolveEntity()
        End Sub

    End Class

End Namespace
