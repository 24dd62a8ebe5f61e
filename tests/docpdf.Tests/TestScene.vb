Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Tables

' The forms share one display and the documents share the globals: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A small scene export of the design program for the document tests, and the text of the tables
''' of a document.
''' </summary>
Module TestScene
    Private Const SetupXml As String = "<Setup><Users><User Identifier='V1'><SiteCode>T1</SiteCode></User></Users>" &
        "<Sites><Site Code='T1'><Company>Tienda</Company></Site></Sites></Setup>"

    ' {0} scene name, {1} setup file, {2} price of the second article, {3} price of the appliance.
    Private Const SceneXml As String = "<Scene Name='{0}'><SetupFullFileName>{1}</SetupFullFileName><SellerId>V1</SellerId><Headings>" &
        "<Heading TopicCode='0' Name='SPEED'><Model Code='M10' PriceColumn='3' Name='SPEED'/>" &
        "<Detail Type='26'><Code>F100</Code><Name>Blanco</Name></Detail><Detail Type='3'><Code>C20</Code></Detail><Items>" &
        "<Item Reference='BA60' Code='1001'><ItemId>1</ItemId><SupplierId>S1</SupplierId><Quantity>2</Quantity><PurchasePrice>150</PurchasePrice><SubItems>" &
        "<SubItem Reference='PT10' Code='2001'><Description>Patas</Description><Quantity>4</Quantity><PurchasePrice>5</PurchasePrice><Dx>100</Dx>" &
        "<Option Type='50'><Code>C55</Code><Name>Negro</Name></Option></SubItem>" &
        "<SubItem Reference='BL60' Code='2002'><Description>Balda</Description><Quantity>1</Quantity><PurchasePrice>20</PurchasePrice>" &
        "<Option Type='8'><Code>F100</Code><Name>Blanco</Name></Option></SubItem></SubItems></Item>" &
        "<Item Reference='AL40' Code='1002'><ItemId>2</ItemId><SupplierId>S1</SupplierId><Quantity>1</Quantity><PurchasePrice>{2}</PurchasePrice><SubItems/></Item>" &
        "<Item Reference='XX90' Code='9001'><ItemId>3</ItemId><SupplierId>S2</SupplierId><Quantity>1</Quantity><PurchasePrice>999</PurchasePrice><SubItems/></Item>" &
        "</Items></Heading><Heading TopicCode='6'><Items>" &
        "<Item Reference='CUB30' Code='3001'><SupplierId>S1</SupplierId><Description>Cubo</Description><Quantity>2</Quantity><PurchasePrice>50</PurchasePrice>" &
        "<Option Type='50'><Code>A50</Code><Name>Inox</Name></Option></Item>" &
        "<Item Reference='CUB40' Code='3002'><SupplierId>S2</SupplierId><Quantity>1</Quantity><PurchasePrice>70</PurchasePrice></Item>" &
        "<Item Reference='CUB30' Code='3003'><SupplierId>S2</SupplierId><Description>Cubo</Description><Quantity>1</Quantity><PurchasePrice>40</PurchasePrice>" &
        "<Option Type='50'><Code>A60</Code><Name>Negro</Name></Option></Item>" &
        "</Items></Heading><Heading TopicCode='3'><Items>" &
        "<Item Reference='HR600' Code='4001'><SupplierId>S1</SupplierId><Quantity>1</Quantity><PurchasePrice>{3}</PurchasePrice></Item>" &
        "</Items></Heading></Headings></Scene>"

    Sub New()
        ' As the program's Startup does: PDFsharp finds no font of the system's here.
        PdfSharp.Fonts.GlobalFontSettings.FallbackFontResolver = New PdfSharp.Snippets.Font.FailsafeFontResolver()
        Directory.CreateDirectory(ExecutablePath() & "Orders")
    End Sub

    ''' <summary>
    ''' Writes the scene and its setup file into a new folder and returns the scene's path. The
    ''' articles of supplier S1 come to 1000 with the discounts and margins at 0 (or 800 with a
    ''' second article of 460), three of them sub-items.
    ''' </summary>
    Function WriteScene(ByVal name As String, ByVal secondArticlePrice As Integer, ByVal appliancePrice As Integer) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Dim setup As String = Path.Combine(folder, "setup.xml")
        File.WriteAllText(setup, SetupXml)
        Dim scene As String = Path.Combine(folder, "scene.xml")
        File.WriteAllText(scene, String.Format(SceneXml, name, setup, secondArticlePrice, appliancePrice))
        Return scene
    End Function

    ''' <summary>
    ''' The text of every cell, row by row, of table n of the document's second section: 0 the
    ''' finishes, 1 the articles, 2 the totals. A new line (a line break after a carriage return in
    ''' MigraDoc) reads as vbLf.
    ''' </summary>
    Function TableRows(ByVal doc As Document, ByVal n As Integer) As List(Of String())
        Dim table As Table = doc.Sections(1).Elements.OfType(Of Table)().ElementAt(n)
        Dim rows As New List(Of String())
        For Each row As Row In table.Rows
            Dim cells(table.Columns.Count - 1) As String
            For i As Integer = 0 To cells.Length - 1
                cells(i) = ""
                For Each paragraph As Paragraph In row.Cells(i).Elements.OfType(Of Paragraph)()
                    For Each element As DocumentObject In paragraph.Elements
                        cells(i) &= If(TypeOf element Is Text, CType(element, Text).Content.Replace(vbCr, ""), vbLf)
                    Next
                Next
            Next
            rows.Add(cells)
        Next
        Return rows
    End Function

    ''' <summary>
    ''' The row of rows whose cell column begins with text.
    ''' </summary>
    Function RowOf(ByVal rows As List(Of String()), ByVal column As Integer, ByVal text As String) As String()
        Return rows.Single(Function(cells) cells(column).StartsWith(text))
    End Function

    ''' <summary>
    ''' Sets the globals that frmMain's AGlobales sets from the settings.
    ''' </summary>
    Sub SetSettings(ByVal margin As Double, ByVal planning As Double, ByVal gross As Double, ByVal model As Double, ByVal net As Double, ByVal models As String)
        GMargenMuebles = margin
        GMargenAccesorios = margin
        GMargenElectro = margin
        GDescuentoPlanificacion = planning
        GDescuentoBruto = gross
        GDescuentoPorModelos = model
        GDescuentoNeto = net
        GModelsForDiscount = models
    End Sub
End Module
