' Loads an XML file into a read-only XPathDocument and answers XPath queries against it. The
' document and its root navigator are built on first use, because each query method calls
' CreateDocument when either is missing. SelectItem queries from the document root, while GetValue
' and GetValueAsDouble query relative to a navigator the caller passes, such as one returned by
' SelectItem.
Imports System.Xml
Imports System.Xml.XPath
Imports PdfSharp.Drawing
Public Class XmlDocumentReader


#Region " Members "
    Private _Path As String
    Private _Doc As XPathDocument
    Private _Navigator As XPathNavigator
#End Region


#Region " Properties "
    Public ReadOnly Property Document() As XPathDocument
        Get
            Return _Doc
        End Get
    End Property

    Public ReadOnly Property Navigator() As XPathNavigator
        Get
            Return _Navigator
        End Get
    End Property
#End Region


#Region " Constructors "
    Public Sub New()

    End Sub

    Public Sub New(ByVal path As String)
        _Path = path
    End Sub
#End Region


#Region " Methods "

    ' Load the document at the specified path.
    ' Return the doc
    Public Function CreateDocument() As XPathDocument
        'Create and load the XPathDocument with the XML document. 
        Dim settings As New XmlReaderSettings()
        ' DTDs are parsed, but with no resolver, external DTDs and entities referenced by the file
        ' are not fetched.
        settings.DtdProcessing = DtdProcessing.Parse
        settings.XmlResolver = Nothing
        Using reader As XmlReader = XmlReader.Create(_Path, settings)
            ' The reader is disposed once the whole file is in memory, because the XPathDocument
            ' no longer needs it.
            _Doc = New XPath.XPathDocument(reader)
        End Using

        'Create the XPathNavigator -- the cursor over the document. 
        _Navigator = _Doc.CreateNavigator
        Return _Doc
    End Function

    Public Function SelectItem(ByVal xPath As String) As XPathNavigator
        If _Doc Is Nothing Then
            CreateDocument()
        End If
        If _Navigator Is Nothing Then
            CreateDocument()
        End If
        ' Returns Nothing when no node matches.
        Return _Navigator.SelectSingleNode(xPath)
    End Function

    Public Function GetValue(ByVal xNavigator As XPathNavigator, ByVal xPath As String) As String
        Dim value As String = String.Empty
        If _Doc Is Nothing Then
            CreateDocument()
        End If
        If _Navigator Is Nothing Then
            CreateDocument()
        End If
        ' The path is evaluated relative to xNavigator, and a missing node yields the empty string
        ' rather than Nothing.
        Dim temp As XPathNavigator = xNavigator.SelectSingleNode(xPath)
        If Not IsNothing(temp) Then
            value = temp.Value
        End If
        Return value
    End Function

    Public Function GetValueAsDouble(ByVal xNavigator As XPathNavigator, ByVal xPath As String) As Double
        Dim value As Double = 0.0
        If _Doc Is Nothing Then
            CreateDocument()
        End If
        If _Navigator Is Nothing Then
            CreateDocument()
        End If
        Dim temp As XPathNavigator = xNavigator.SelectSingleNode(xPath)
        If Not IsNothing(temp) Then
            ' Converts by XML number rules: text "12.5" gives 12.5, non-numeric text throws, and
            ' no match leaves 0.0.
            value = temp.ValueAsDouble
        End If
        Return value
    End Function

#End Region


End Class
