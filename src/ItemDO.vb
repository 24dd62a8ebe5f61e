Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Tables
Imports System.Xml.XPath

''' <summary>
''' One sub-item (leg, shelf...) of a furniture article, read from a SubItem node and printed as a
''' row of the article table under its article, in the order (InvoiceSample) and the quote
''' (Presupuesto).
''' </summary>
Public Class ItemDO
    Private _Reference As String
    Private _Code As String
    Private _Description As String
    Private _Quantity As Double
    Private _Price As Double
    Private _Dx As String

    ''' <summary>
    ''' Reads the sub-item. Each child of type 51, 50 or 8 adds a colour line, except the front
    ''' colour codigoFrente that the header already prints. tipo "pre" (quote) passes the price
    ''' through PrecioItemMueble as the quote does for articles; "ped" (order) keeps it.
    ''' </summary>
    Public Sub ItemDOFromXml(ByVal xmlReader As XmlDocumentReader, ByVal subItemNav As XPathNavigator, ByVal codigoFrente As String, ByVal tipo As String)
        _Reference = subItemNav.GetAttribute("Reference", "")
        _Code = subItemNav.GetAttribute("Code", "")
        _Description = xmlReader.GetValue(subItemNav, "Description")
        _Quantity = xmlReader.GetValueAsDouble(subItemNav, "Quantity")
        _Price = xmlReader.GetValueAsDouble(subItemNav, "PurchasePrice")
        _Dx = xmlReader.GetValue(subItemNav, "Dx")

        Dim children As XPathNodeIterator = subItemNav.SelectChildren(XPathNodeType.Element)
        While children.MoveNext()
            Dim child As XPathNavigator = children.Current
            Dim childType As String = child.GetAttribute("Type", "")
            If childType = "51" Or childType = "50" Or childType = "8" Then
                Dim colorCode As String = xmlReader.GetValue(child, "Code")
                If colorCode <> codigoFrente Then
                    _Description = _Description & vbNewLine & "Color: " & colorCode & " " & xmlReader.GetValue(child, "Name")
                End If
            End If
        End While

        If tipo = "pre" Then
            _Price = PrecioItemMueble(_Price)
        End If
    End Sub

    ''' <summary>
    ''' Fills row as an article row, with the amount quantity × price in column 8, and adds that
    ''' amount to total.
    ''' </summary>
    Public Sub RowFromItemDO(ByVal row As Row, ByVal shading As Color, ByVal position As Integer, ByRef total As Double)
        Dim amount As Double = _Quantity * _Price
        row.TopPadding = 1.5
        row.Cells(0).Shading.Color = shading
        row.Cells(0).AddParagraph(position)
        row.Cells(1).AddParagraph(_Quantity)
        row.Cells(2).AddParagraph(_Reference)
        row.Cells(3).AddParagraph(_Code)
        row.Cells(5).AddParagraph(_Dx)
        row.Cells(6).AddParagraph(_Description)
        For i As Integer = 0 To 6
            row.Cells(i).Format.Alignment = ParagraphAlignment.Left
        Next
        row.Cells(8).Format.Alignment = ParagraphAlignment.Right
        row.Cells(8).AddParagraph(amount.ToString("0.00"))
        total = total + amount
    End Sub
End Class
