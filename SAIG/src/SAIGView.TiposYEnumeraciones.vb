' Declares the nested types used by the SAIGView control: a tree record, a view-window record,
' event delegates, enumerations, a drop-down value converter, localizing attribute classes and
' part of the grid collection. ColeccionGrillas holds its Grilla objects in the AGrillas array and
' walks it from 0 through Count inclusive to resize, redraw, dispose, save and read them. Save and
' Open use the same open file number, and Open reads the grids back in the order Save wrote them.
' Both report progress through EnviarMensaje and EnviarAvance. Several enumerations keep older
' constant names as aliases of the current values, so a stored number maps to the same member
' under either name.
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Text
Imports WELTEZO.FileTypes
Imports WELTEZO.HazardGrid
Imports WELTEZO.HazardGrid.FileHazardGrid
Imports WELTEZO.Capra.FileCapraStructures
Imports WELTEZO.Capra.CapraStructures
Imports WELTEZO.Capra.FileCapraFED
Imports WELTEZO.Capra.CapraFED
Imports Crisis.Geometry
Partial Public Class SAIGView
    Inherits System.Windows.Forms.UserControl

#Region " AngleLib.h "
#Region " CapraTypeDef.h "
#Region " Estructuras para Archivos CAPRA -Tipos de Definición- "

#End Region
#End Region
#Region " CapraStructures.h "

#End Region

#Region " Arbol "
    ''' <summary>
    ''' Recursive tree node: each node carries a name, its layers, its grids and child nodes of the
    ''' same type, with an integer count kept next to each array.
    ''' </summary>
    Public Structure AsocArbol
        Dim Nombre As String
        Dim ConCapas As Integer
        Dim Capas() As Capa
        Dim ConGrillas As Integer
        Dim Grillas() As Grilla
        Dim ConSubGrupos As Integer
        Dim SubGrupos() As AsocArbol
    End Structure
#End Region

#Region " Plano y Ventana "
    ''' <summary>
    ''' View window record: origin and scale values alongside per-layer and per-grid arrays of file
    ''' positions and IDs, their counts, and overall start and end file positions.
    ''' </summary>
    Protected Friend Structure VenVis
        Dim OrgX As Double
        Dim OrgY As Double
        Dim Esc As Double
        Dim IniFileCap() As Long
        Dim IniFileGrid() As Long
        Dim IDCap() As Long
        Dim IDGrid() As Long
        Dim NumCap As Integer
        Dim NumGrid As Integer
        Dim IniFile As Long
        Dim FinFile As Long
        Dim CapaFinFile As Long
    End Structure

#End Region

#End Region

#Region " Delegados de Eventos "
    Public Delegate Sub AvanceEventHandler(ByVal Valor As Single)
    Public Delegate Sub CambioHerramientaEventHandler()
    Public Delegate Sub CambioPuntoEventHandler()
    Public Delegate Sub CambioUbicaciónEventHandler()
    Public Delegate Sub CambioVentanaEventHandler()
    Public Delegate Sub CapaVisibleEventHandler(ByRef CapaOrigen As Capa)
    Public Delegate Sub ChangeMouseEventHandler(ByVal X As Single, ByVal Y As Single, ByVal Modif As Short)
    Public Delegate Sub ClickMouseEventHandler(ByVal X As Single, ByVal Y As Single, ByVal Boton As System.Windows.Forms.MouseButtons)
    Public Delegate Sub EventoUndoEventHandler(ByVal Deshacer As Boolean, ByVal Rehacer As Boolean, ByVal Guardado As Boolean)
    Public Delegate Sub GrillaCAMBIOEventHandler()
    Public Delegate Sub GrillaOFFEventHandler(ByRef GrillaOrigen As Grilla)
    Public Delegate Sub GrillaONEventHandler(ByRef GrillaOrigen As Grilla)
    Public Delegate Sub MensajeProcesoEventHandler(ByVal Texto As String)
    Public Delegate Sub SelObjEventHandler(ByVal TotalObj As Integer, ByVal X As Single, ByVal Y As Single, ByRef IdObj() As Object)
#End Region

#Region " MemoriaArchivo Basico"


#End Region
#Region " Coleccion Grillas "
    Partial Public Class ColeccionGrillas

        ''' <summary>
        ''' Total is the upper bound, not a length, so Dimensionar(3) gives indices 0 to 3. With
        ''' Conservar the existing entries are kept. Otherwise the old array is dropped without
        ''' disposing its grids.
        ''' </summary>
        Protected Friend Sub Dimensionar(ByVal Total As Long, Optional ByVal Conservar As Boolean = False)
            If Conservar Then
                ReDim Preserve AGrillas(Total)
            Else
                AGrillas = Nothing
                ReDim AGrillas(Total)
            End If
        End Sub
        ''' <summary>
        ''' The previous AreaPlano cursor is saved so it can be restored afterwards, whereas
        ''' ControlBase is reset to Default. The loop stops early when CancelRedraw is set or Escape
        ''' is held, and the cursors are restored after either exit.
        ''' </summary>
        Public Sub Redibujar()
            Dim i As Long
            Dim MiCursor As Cursor
            ControlBase.Cursor = Cursors.WaitCursor
            MiCursor = AreaPlano.Cursor
            AreaPlano.Cursor = Cursors.WaitCursor
            Cursor.Current = Cursors.WaitCursor
            For i = 0 To Count
                AGrillas(i).Redibujar()
                If CancelRedraw Then Exit For
                If KeyStatus(Keys.Escape) Then Exit For
            Next
            ControlBase.Cursor = Cursors.Default
            AreaPlano.Cursor = MiCursor
            Cursor.Current = Cursors.Default
        End Sub 'Redibujar
        ''' <summary>
        ''' Empty slots are skipped, so a partially filled array can be disposed. The array itself
        ''' is then released.
        ''' </summary>
        Public Sub Dispose()
            Dim i As Integer
            For i = 0 To Count
                If Not IsNothing(AGrillas(i)) Then AGrillas(i).Dispose()
            Next
            AGrillas = Nothing
        End Sub
        ''' <summary>
        ''' Grids are written in index order with one progress step each. Open depends on this order
        ''' because it locates each grid from the end of the one before it.
        ''' </summary>
        Protected Friend Sub Save(ByVal Archivo As Integer)
            Dim i As Integer
            For i = 0 To Count
                EnviarMensaje(My.Resources.ContRes.ContSAIGTxt45 + AGrillas(i).Descripcion) ''Guardando Grilla, i (V22) 
                AGrillas(i).Save(Archivo)
                EnviarAvance(1)
            Next
        End Sub
        ''' <summary>
        ''' Each slot gets a fresh Grilla before reading. From the second slot on, the file is
        ''' positioned 8 past the previous grid's PosFinArc, so a previous end of 1000 makes the
        ''' next read start at 1008. A previous PosFinArc of 0 ends the loop.
        ''' </summary>
        Protected Friend Function Open(ByVal Archivo As Integer) As Boolean
            Dim i As Integer
            Dim DesTem As Integer
            For i = 0 To Count
                AGrillas(i) = New Grilla
                If i > 0 Then
                    If AGrillas(i - 1).PosFinArc = 0 Then Exit For
                    DesTem = AGrillas(i - 1).PosFinArc + 8
                    ' Seek is only called when the file is not already at the computed position.
                    If Seek(Archivo) <> DesTem Then Seek(Archivo, DesTem)
                End If
                ' When a grid fails to read, its type, index and start and end positions are
                ' passed to PosArchivos.
                If Not AGrillas(i).Open(Archivo) Then PosArchivos(TipoDato.Grilla, i, AGrillas(i).PosIniArc, AGrillas(i).PosFinArc)
                AGrillas(i).VarGrillaId = i
                EnviarAvance(1)
            Next
            ' An early exit leaves i at or below Count. For example, with Count 3 and grid 1
            ' ending at 0, the loop stops at i = 2, the array keeps indices 0 and 1, and the
            ' function returns False. A full pass ends with i = Count + 1 and returns True.
            If i <= Count Then
                ReDim Preserve AGrillas(i - 1)
                Return False
            End If
            Return True
        End Function
    End Class 'ColeccionGrilla
#End Region

Enum ColDist
        Manual
        Libre
        Invertir
        Original
        Amarillo_Blanco
        Azul_Blanco
        Gris_Blanco
        Rojo_Blanco
        Verde_Blanco
        Amarillo_Azul
        Rojo_Azul
        Verde_Azul
        Amarillo_Rojo
        Verde_Rojo
        Verde_Amarillo
        Inter_2C
        Inter_2C_M
    End Enum 'ColDis

    ''' <summary>
    ''' Ninguno is -1, so Seleccion starts at 0 and the following members count up from there.
    ''' </summary>
    Public Enum Comandos
#Region " Heredados de las Constantes anteriores a V29 "
        Ninguno = -1
        Seleccion
        ZoomVentana
        ZoomExtender
        ZoomDinamico
#Region " Zoom Mas y Menos en Cen Botón Izq"
        ZoomMas
        ZoomMenos
#End Region
        MoverVenta
        MoverBotCentral
#End Region

        ''' <summary>
        ''' Follows MoverBotCentral (7), so it takes the value 8.
        ''' </summary>
        MedirDistancia
#Region " Nombres de versiones anteriores "
        ''' <summary>
        ''' These aliases reuse the values above, so a command stored under an older name compares
        ''' equal to its current member.
        ''' </summary>
        NO_ASIGNADA = Ninguno
        Selecg = Seleccion
        Inform = Seleccion
        ZoomWin = ZoomVentana
        ZoomTotal = ZoomExtender
        ZoomAnimado = ZoomDinamico
        Zoomdn = ZoomDinamico
        PanEncuadre = MoverVenta
        PAN = MoverVenta
        Maneje = MoverVenta
        Medir = MedirDistancia
        Medirn = MedirDistancia
#End Region
    End Enum 'Comando

    ''' <summary>
    ''' Uses the same -1/0 pair as SiNO.
    ''' </summary>
    Public Enum EscPlano
        Kilometros = -1
        Grados = 0
    End Enum 'EscPlano

    ''' <summary>
    ''' Si = -1 and No = 0 match the integer values of True and False in Visual Basic, so Boolean
    ''' results convert directly to these members.
    ''' </summary>
    Public Enum SiNO
        Si = -1
        No = 0
        Sí = Si
    End Enum 'SiNO

    ''' <summary>
    ''' Names of older versions for the SiNO values of Grilla.RefVista and Capa.DatosAsociados.
    ''' </summary>
    Public Enum ModoDeGrillaVista
        POR_TIPO_PONDERACION = SiNO.Si
    End Enum

    Public Enum TipoTabla
        NOASIGNADO = SiNO.No
    End Enum

    ''' <summary>
    ''' Values are explicit because they identify item kinds; Open passes TipoDato.Grilla (4) to
    ''' PosArchivos. CapaVect is another name for Capa (3).
    ''' </summary>
    Public Enum TipoDato
        PoliLinea = 0
        Circulo = 1
        Texto = 2
        Capa = 3
        Grilla = 4
        Paleta = 5
        PalEscala = 6
        CapaVect = Capa
    End Enum 'TipoDato

    Public Enum TipoEscala
        ESC_CONSTANTE = 0 'Nombre de versiones anteriores; declarado antes para que 0 se muestre como Circulos
#Region " TiposDeGraficosPoscion "
        Circulos = 0
        Cuadrados
        Cruces
        Flechas
        Pentagono
        Triangulos
#End Region
        ''' <summary>
        ''' Resolves to Triangulos, which is 5.
        ''' </summary>
        ESC_LOGARITMICA = Triangulos
    End Enum 'TipoEscala

    ''' <summary>
    ''' Parcial, Expandir_Lineal and Min_Max all resolve to Lineal_Máximo_Mínimo (3), and RangCom
    ''' resolves to Lineal_Extremos (2).
    ''' </summary>
    Public Enum TipoPaleta
        Manual
        Libre
        Lineal_Extremos
        Lineal_Máximo_Mínimo
        Exponencial_Creciente
        Exponencial_Decreciente
        Parcial = Lineal_Máximo_Mínimo
        Expandir_Lineal = Lineal_Máximo_Mínimo
        Min_Max = Lineal_Máximo_Mínimo
        RangCom = Lineal_Extremos
    End Enum 'TipoColores

    ''' <summary>
    ''' The alias Inicio equals Lleno (2), the same as SeleccionadaTotal.
    ''' </summary>
    Public Enum TipoSelección
        Ninguno
        Borde
        Lleno
        NoSeleccionado = Ninguno
        Seleccionado = Borde
        SeleccionadaTotal = Lleno
        Inicio = Lleno
    End Enum 'TipoSel


    ''' <summary>
    ''' Offers the ValPos values as a drop-down list. Because the list is not exclusive, the user
    ''' can still type any other string.
    ''' </summary>
    Protected Class ValExpandibles
        Inherits StringConverter

        Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return True
        End Function 'GetStandardValuesSupported
        Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
            Return New StandardValuesCollection(ValPos)
        End Function 'GetStandardValues
        Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return False
        End Function 'GetStandardValuesExclusive

    End Class

#Region " Sobreescriviendo Descripciones para Facilitar Externalización "

    ''' <summary>
    ''' On the first read, the constructor text is used as a key into the ProGrid resources, and the
    ''' result replaces the stored description. The Localizado flag limits the lookup to one per
    ''' instance.
    ''' </summary>
    <AttributeUsage(AttributeTargets.All)> Friend Class SRDescriptionAttribute
        Inherits DescriptionAttribute
        Dim Localizado As Boolean
        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
            Localizado = False
        End Sub

        Public Overrides ReadOnly Property Description() As String
            Get
                If Not (Localizado) Then
                    Localizado = True
                    DescriptionValue = My.Resources.ProGrid.ResourceManager.GetString(MyBase.Description)
                End If
                Return MyBase.Description
            End Get
        End Property

    End Class

    <AttributeUsage(AttributeTargets.All)> Friend NotInheritable Class SRCategoryAttribute
        Inherits CategoryAttribute


        Public Sub New(ByVal Category As String)
            MyBase.New(Category)
        End Sub 'New

        ''' <summary>
        ''' The lookup key is taken from the Category property, not from the value argument, and the
        ''' resource string is returned to the base class.
        ''' </summary>
        Protected Overrides Function GetLocalizedString(ByVal value As String) As String
            GetLocalizedString = ""
            GetLocalizedString = My.Resources.ProGrid.ResourceManager.GetString(Category)
        End Function 'GetLocalizedString

    End Class 'SRCategoryAttribute

    <AttributeUsage(AttributeTargets.All)> Friend NotInheritable Class SRDisplayName
        Inherits DisplayNameAttribute

        Dim Localizado As Boolean
        Public Sub New(ByVal DisplayName As String)
            MyBase.New(DisplayName)
            Localizado = False
        End Sub

        Public Overrides ReadOnly Property DisplayName() As String
            Get
                If Not Localizado Then
                    Localizado = True
                    DisplayNameValue = My.Resources.ProGrid.ResourceManager.GetString(MyBase.DisplayName)
                End If
                ' When the resolved display name is empty, the ContSAIGTxt27 resource text is
                ' shown instead.
                If MyBase.DisplayName = "" Then Return My.Resources.ContRes.ContSAIGTxt27
                Return MyBase.DisplayName
            End Get
        End Property

    End Class

#End Region


End Class 'SAIGView
