''' <summary>
''' Holds the state shared across the application: scene and session handles, pricing margins and
''' discount fractions, file paths next to the executable, and the models that get an extra
''' discount. The PrecioItem functions read these globals, so the globals must be filled before any
''' price is computed. CargarGlobales recomputes the paths and clears the model-discount state.
''' </summary>
Module GlobalesVariables
    Public GoAppli
    Public GoScene
    Public GiSessionId As Integer
    Public GbOk As Boolean
    Public GReferenciaScene As String
    Public GSetupFullPath As String

    Public GfForm1 As New frmMain
    Public GMargenMuebles As Double
    Public GMargenAccesorios As Double
    Public GMargenElectro As Double
    Public GInstalacion As Double
    Public GTransporte As Double
    Public GIVA As Double
    Public GDescuentoBruto As Double
    Public GDescuentoNeto As Double
    Public GDescuentoPlanificacion As Double
    Public GDescuentoPorModelos As Double

    Public GDescuentoBrutoTexto As Double
    Public GDescuentoNetoTexto As Double
    Public GDescuentoPlanificacionTexto As Double
    Public GDescuentoPorModelosTexto As Double

    ''' <summary>
    ''' These initializers call ExecutablePath, so the files sit in the running assembly's folder.
    ''' CargarGlobales recomputes all of them except GImagenLogo.
    ''' </summary>
    Public GxmlFromScene As String = ExecutablePath() & "xmlFromSceneTemp.xml"
    Public GImagenFromScene As String = ExecutablePath() & "exportImageTemp.jpg"
    Public GImagenLogo As String = ExecutablePath() & FILE_NAME_DEFAULT_LOGO
    Public GIniFile As String = ExecutablePath() & "docpdf.ini"

    Public GModelForDiscount As Boolean = False
    Public GModelsForDiscount As String = ""
    Public GSupplier As String = ""

    Public GNotaPresupuesto As String = ""

    ''' <summary>
    ''' Matches programa exactly and case-sensitively against each comma-separated entry of
    ''' GModelsForDiscount. Entries are not trimmed, so in "SPEED, LASER" the second entry is "
    ''' LASER" and never equals "LASER".
    ''' </summary>
    Function IsModelForDiscount(ByVal programa As String) As Boolean
        Dim models() As String = Split(GModelsForDiscount, ",")
        IsModelForDiscount = False
        For i As Integer = 0 To (models.Length - 1)
            If programa = models(i) Then
                IsModelForDiscount = True
            End If
        Next
        Return IsModelForDiscount
    End Function

    Public Const RUTA_ORDERS As String = "Orders"
    Public Const FILE_NAME_DEFAULT_LOGO As String = "logopdf.jpg"
    Public Const MODELS_FOR_DISCOUNT As String = "SPEED,LASER,RIO,RIVA,STRUCTURA,TOUCH,FLASH,GLOSS,PRIMO,XENO,FOCUS"
    Public Const DISCOUNT_PLAN As Double = 0.215
    Public Const DISCOUNT_BRUTO As Double = 0.43
    Public Const DISCOUNT_FOR_MODELS As Double = 0.1
    Public Const DISCOUNT_NETO As Double = 0.1

    Public Const MASTER_KEY As String = "<MASTER_KEY>"

    ''' <summary>
    ''' The discounts compound rather than add. The planning discount applies to the list price, the
    ''' gross discount to what remains, then the model discount only when GModelForDiscount is set,
    ''' and finally the margin. Example: 100 with fractions 0.215 and 0.43 gives 78.5 and then
    ''' 44.745, a 0.1 model discount gives 40.2705, and a margin of 30 gives 52.35165.
    ''' </summary>
    Public Function PrecioItemMueble(ByVal precio As Double) As Double
        Dim descPlan As Double = precio * GDescuentoPlanificacion
        Dim res As Double = precio - descPlan

        Dim descBruto As Double = res * GDescuentoBruto
        res = res - descBruto
        If (GlobalesVariables.GModelForDiscount) Then
            Dim descuentoMod As Double = (res * GDescuentoPorModelos)
            res = res - descuentoMod
        End If

        ' Margins are percentages (30 means 30 %), while discounts are fractions, hence the
        ' division by 100.
        Dim margen As Double = GlobalesVariables.GMargenMuebles / 100 + 1
        res = res * margen

        Return res
    End Function

    ''' <summary>
    ''' Accessories and appliances take only the net discount before their own margin. For example,
    ''' price 100 with net 0.1 and margin 20 gives 90 × 1.2 = 108.
    ''' </summary>
    Public Function PrecioItemAcc(ByVal precio As Double) As Double
        Dim desc As Double = precio * GDescuentoNeto
        Dim res As Double = precio - desc
        Dim margen As Double = GlobalesVariables.GMargenAccesorios / 100 + 1
        Return res * margen
    End Function

    Public Function PrecioItemEle(ByVal precio As Double) As Double
        Dim desc As Double = precio * GDescuentoNeto
        Dim res As Double = precio - desc
        Dim margen As Double = GlobalesVariables.GMargenElectro / 100 + 1
        Return res * margen
    End Function

    ''' <summary>
    ''' Converts the assembly's CodeBase URI to a local path and appends a backslash, so callers can
    ''' concatenate file names directly.
    ''' </summary>
    Function ExecutablePath() As String
        Return System.IO.Path.GetDirectoryName(New Uri(Reflection.Assembly.GetExecutingAssembly.CodeBase).LocalPath) & "\"
    End Function

    Sub CargarGlobales()
        GlobalesVariables.GxmlFromScene = ExecutablePath() & "xmlFromSceneTemp.xml"
        GlobalesVariables.GImagenFromScene = ExecutablePath() & "exportImageTemp.jpg"
        GlobalesVariables.GIniFile = ExecutablePath() & "docpdf.ini"

        GlobalesVariables.GModelForDiscount = False
        GlobalesVariables.GModelsForDiscount = ""
        GlobalesVariables.GSupplier = ""

    End Sub

End Module
