Option Strict Off
Option Explicit On 

Imports TutorLIB
Imports WELTEZO.Capra

''' <summary>
''' Lists the vulnerability functions of a DAT library or a single FVU file with their statistics
''' and plots the chosen curve. In floating mode it closes itself when the pointer leaves it.
''' </summary>
Public Class frmExpVul

    ''' <summary>
    ''' One curve. Curva row 0 holds intensity, row 1 MDR and row 2 standard deviation, with one
    ''' column per point. TotPun = -1 means not defined.
    ''' </summary>
    Private Structure FunVun
        Dim TotPun As Integer
        Dim Curva As Single(,)
        Dim Media As Single
        Dim DesStd As Single
    End Structure

    Private Structure fvuFILE
        Dim Archivo As String
        Dim Humana As FunVun
        Dim Fisica As FunVun
        Dim Tipo As String
        Dim InfoExtra As String
        Dim ID As String
        Dim Intensidad As Integer
    End Structure

    ''' <summary>
    ''' A loaded library. TotFun is the number of entries used in Archivos.
    ''' </summary>
    Private Structure BiblioFunvun
        Dim TotFun As Integer
        Dim Archivos As fvuFILE()
        Dim Tipo As String
    End Structure

    ''' <summary>
    ''' Indica si se encuentra o no en modo flotante
    ''' </summary>
    ''' <remarks></remarks>
    Private Flotante As Boolean = False

    ''' <summary>
    ''' Indica el nombre del archivo mostrado actualmente
    ''' </summary>
    ''' <remarks></remarks>
    Public FileAct As String

    ''' <summary>
    ''' Biblioteca de funciones de vulnerabilidad cargadas
    ''' </summary>
    ''' <remarks></remarks>
    Private LibFunVul As BiblioFunvun

    ''' <summary>
    ''' Va acumulando los mensajes de error detectados
    ''' </summary>
    ''' <remarks></remarks>
    Private MsgError As String

    ' Función que habilita el modo flotante
    ''' <summary>
    ''' Activa el modo flotante
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub TipoFlotante()

        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow
        ' Sized to wrap gbVistaPrev, repeating its left and top offsets on the far sides, plus a
        ' fixed 8 and 30 pixels.
        Me.Width = gbVistaPrev.Width + (2 * gbVistaPrev.Left) + 8
        Me.Height = gbVistaPrev.Height + (2 * gbVistaPrev.Top) + 30

        btBuscar.Visible = False
        btCancel.Visible = False
        gbAdiInfo.Visible = False
        btPlanPRI.Visible = True
        btPlanANT.Visible = True
        btPlanSIG.Visible = True
        btPlanULT.Visible = True

        Flotante = True
    End Sub

    ' Abre las funciones contenidas en el archivo
    ''' <summary>
    ''' Abre las funciones contenidads en el archivo indicado. S&oacute;lo acepta
    ''' archivos de tipo FVU o DAT
    ''' </summary>
    ''' <param name="Archivo">Nombre del archivo a abrir</param>
    ''' <returns>Indica si se pudo o no abrir el archivo</returns>
    ''' <remarks></remarks>
    Public Function Open(ByVal Archivo As String) As Boolean
        Dim i As Integer
        Dim CurVulITEM As VulnerabilidadCAPRA = New VulnerabilidadCAPRA()
        Dim CurFun As VulnerabilityItem = New VulnerabilityItem

        ' A missing file returns False before any state is changed.
        If Not My.Computer.FileSystem.FileExists(Archivo) Then Return False

        ' The auto-close timer stays off during the load. It is restarted at the end only in
        ' floating mode.
        TmClose.Enabled = False

        ' Se verifica el tipo de archivo
        Dim Ext As String = UCase(NombreEXT(Archivo))
        ' Si es DAT se asume como biblioteca y se recorre para buscar las funciones contenidas
        My.Computer.FileSystem.CurrentDirectory = NombreDIR(Archivo)

        ' Cleared for each load. It is shown at the end only outside floating mode.
        MsgError = ""
        
        If Ext = "DAT" Then


            Try
                CurVulITEM.Lee(Archivo)
                ' Se estima la cantidad de funciones a visualizar
                LibFunVul.Tipo = CurVulITEM.HazardType.ToString()
                LibFunVul.TotFun = CurVulITEM.NumTipos
                ' Se inicializa de manera apcordada al total
                ReDim LibFunVul.Archivos(LibFunVul.TotFun - 1)
                For i = 0 To LibFunVul.TotFun - 1
                    ' La señal de "NO DEFINIDA" es -1 en el total de puntos
                    LibFunVul.Archivos(i).Fisica.TotPun = -1
                    ' An array with three rows and no columns, paired with TotPun = -1 to mark the
                    ' curve as not defined.
                    ReDim LibFunVul.Archivos(i).Fisica.Curva(2, -1)
                    LibFunVul.Archivos(i).Humana.TotPun = -1
                    ReDim LibFunVul.Archivos(i).Humana.Curva(2, -1)
                Next

                ' Se recorre la capa localizando los archivos asociados
                For i = 0 To LibFunVul.TotFun - 1
                    LibFunVul.Archivos(i).ID = CurVulITEM.Claves(i)
                    CurFun = CurVulITEM.GetElemento(CurVulITEM.Claves(i))
                    If Not IsNothing(CurFun) Then LibFunVul.Archivos(i).Archivo = CurFun.FileName
                Next

            Catch exc As Exception
                ' Si ocurre un error en el reconocimiento del DAT se informa
                If Not Flotante Then MsgBox(FormatStr(My.Resources.ModVentanas.VenVulErr3, 50), MsgBoxStyle.SystemModal + MsgBoxStyle.Critical)
                lbErrorGraf.Text = My.Resources.ModVentanas.VenVulErr2
                lbErrorGraf.Visible = True
                ' With zero functions the listing loop is skipped and the list stays empty, yet
                ' Open still returns True.
                LibFunVul.TotFun = 0
            End Try


            CurVulITEM = Nothing
        ElseIf Ext = "FVU" Then
            ' A single FVU file becomes a one-entry library.
            LibFunVul.Tipo = ""
            LibFunVul.TotFun = 1
            ReDim LibFunVul.Archivos(0)
            LibFunVul.Archivos(0).Archivo = Archivo
            ' Under Option Strict Off the integer is stored as the string "0".
            LibFunVul.Archivos(0).ID = 0
        Else
            If Flotante Then TmClose.Enabled = True Else TmClose.Enabled = False
            Return False
        End If

        lvFunIndi.Items.Clear()

        For i = 0 To LibFunVul.TotFun - 1


            ' Replaces the whole entry. Only Archivo and ID carry over, because they are passed in
            ' and copied back.
            Try
                LibFunVul.Archivos(i) = LeerFVUFile(LibFunVul.Archivos(i).Archivo, LibFunVul.Archivos(i).ID)
            Catch exc As Exception
                MsgError &= vbCrLf & LibFunVul.Archivos(i).Archivo & ": " & exc.Message
                LibFunVul.Archivos(i).Fisica.TotPun = 0
                LibFunVul.Archivos(i).Humana.TotPun = 0
            End Try

            Dim CurItem As System.Windows.Forms.ListViewItem = lvFunIndi.Items.Add(LibFunVul.Archivos(i).ID)
            CurItem.ToolTipText = ""
            CurItem.SubItems.Add(LibFunVul.Archivos(i).Intensidad)
            CurItem.SubItems.Add(NombreRAIZ(NombreFILE(LibFunVul.Archivos(i).Archivo)))
            CurItem.SubItems.Add(LibFunVul.Archivos(i).Tipo)
            CurItem.SubItems.Add(Format(LibFunVul.Archivos(i).Fisica.Media, "0.000"))
            CurItem.SubItems.Add(Format(LibFunVul.Archivos(i).Fisica.DesStd, "0.000"))
            CurItem.SubItems.Add(Format(LibFunVul.Archivos(i).Humana.Media, "0.000"))
            CurItem.SubItems.Add(Format(LibFunVul.Archivos(i).Humana.DesStd, "0.000"))
            CurItem.ImageIndex = 5
            ' Rows are added in the same order as Archivos, so the handlers use the selected row
            ' index directly as the array index.
            CurItem.Tag = i

        Next

        If lvFunIndi.Items.Count > 0 Then
            ' Selecting the first row raises SelectedIndexChanged, which fills the info box and
            ' draws the graph.
            lvFunIndi.Items.Item(0).Selected = True
            lvFunIndi.Items.Item(0).EnsureVisible()
        End If

        FileAct = Archivo

        If Flotante Then TmClose.Enabled = True Else TmClose.Enabled = False

        If Not MsgError = "" And Not Flotante Then MsgBox(FormatStr(My.Resources.ModVentanas.VenVulErr1, 50) & MsgError, MsgBoxStyle.SystemModal + MsgBoxStyle.Critical)

        Return True

    End Function

    ' Función que lee la infomación de un archivo de VULnerabilidad
    Private Function LeerFVUFile(ByVal Archivo As String, ByVal ID As String) As fvuFILE

        ' Reads one FVU file into both curves, their mean and deviation, and a text block of
        ' metadata.
        Dim CurFVU As VulnerabilityItem = New VulnerabilityItem
        Dim CurFun As fvuFILE
        Dim aux() As Single
        Dim Peor As Single
        Dim n As Integer
        Dim SDxdn() As Single
        Dim SDxdnx() As Single

        Try
            CurFVU = VulnerabilityItem.LeeFVU(Archivo)
        Catch ex As Exception
            MsgError += vbCrLf & ID & " " & Archivo
        End Try

        CurFun.Archivo = Archivo
        CurFun.ID = ID
        CurFun.Tipo = CurFVU.Description
        CurFun.Intensidad = CurFVU.IntensityMeasure

        ' Se carga inicialmente la función indicada
        ' Primero, carga la parte física
        CurFun.Fisica.TotPun = CurFVU.FVFisica.NumPuntos
        ReDim CurFun.Fisica.Curva(2, CurFun.Fisica.TotPun - 1)
        ReDim aux(CurFun.Fisica.TotPun - 1)
        Peor = Single.NegativeInfinity
        For n = 0 To CurFun.Fisica.TotPun - 1
            ' The source points are read from index 1 while Curva is stored from column 0.
            CurFun.Fisica.Curva(0, n) = CurFVU.FVFisica.Intensity(n + 1)
            CurFun.Fisica.Curva(1, n) = CurFVU.FVFisica.MDR(n + 1)
            CurFun.Fisica.Curva(2, n) = CurFVU.FVFisica.StdDev(n + 1)

            aux(n) = CurFun.Fisica.Curva(1, n)
            If Peor < aux(n) Then Peor = aux(n)
        Next

        ' Se calcula el valor medio
        If Peor = 0 Then Peor = 1
        ReDim SDxdn(CurFun.Fisica.TotPun - 1)
        ' The mean is the curve's intensities weighted by each step's rise in MDR over the largest
        ' MDR (Peor). For intensities 0, 10, 20 with MDR 0, 0.5, 1.0, Peor is 1, the steps are 0.5
        ' and 0.5, and the mean is 0.5*0 + 0.5*10 = 5.
        Dim m As Single
        m = 0
        For n = 0 To CurFun.Fisica.TotPun - 2
            SDxdn(n) = aux(n + 1) - aux(n)
            m = m + (SDxdn(n) * CurFun.Fisica.Curva(0, n) / Peor)
        Next
        CurFun.Fisica.Media = m

        ' Se calcula la desviación estándar
        m = 0
        ' This loop reaches the last point, but the last SDxdn entry is never assigned and stays
        ' zero, so that point adds nothing. With the example above the sum is 0.5*25 + 0.5*25 + 0
        ' = 25.
        For n = 0 To CurFun.Fisica.TotPun - 1
            m = m + (SDxdn(n) / Peor * (CurFun.Fisica.Curva(0, n) - CurFun.Fisica.Media) ^ 2)
        Next

        ' The sum is already the weighted variance, so in the example 25 gives a deviation of 5.
        CurFun.Fisica.DesStd = m ^ 0.5

        ' Finalmente repite el proceso para la componente humana
        CurFun.Humana.TotPun = CurFVU.FVHumana.NumPuntos
        ReDim CurFun.Humana.Curva(2, CurFun.Humana.TotPun - 1)
        ReDim aux(CurFun.Humana.TotPun - 1)
        Peor = Single.NegativeInfinity
        For n = 0 To CurFun.Humana.TotPun - 1
            CurFun.Humana.Curva(0, n) = CurFVU.FVHumana.Intensity(n + 1)
            CurFun.Humana.Curva(1, n) = CurFVU.FVHumana.MDR(n + 1)
            CurFun.Humana.Curva(2, n) = CurFVU.FVHumana.StdDev(n + 1)
            aux(n) = CurFun.Humana.Curva(1, n)
            If Peor < aux(n) Then Peor = aux(n)
        Next

        ' Se calcula el valor medio
        If Peor = 0 Then Peor = 1
        ReDim SDxdnx(CurFun.Humana.TotPun - 1)
        m = 0
        For n = 0 To CurFun.Humana.TotPun - 2
            SDxdnx(n) = aux(n + 1) - aux(n)
            m = m + (SDxdnx(n) * CurFun.Humana.Curva(0, n) / Peor)
        Next
        CurFun.Humana.Media = m

        ' Se calcula la desviación estándar
        m = 0
        For n = 0 To CurFun.Humana.TotPun - 1
            m = m + (SDxdnx(n) / Peor * (CurFun.Humana.Curva(0, n) - CurFun.Humana.Media) ^ 2)
        Next

        CurFun.Humana.DesStd = m ^ 0.5

        ' FINALMENTE SE ARMA LA INFORMACION ADICIONAL DEL DOCUMENTO
        CurFun.InfoExtra = "Tipo Amenaza: " + CurFVU.Description
        CurFun.InfoExtra += vbCrLf & "Creador: " + CurFVU.MetaData.Creator
        CurFun.InfoExtra += vbCrLf & "Fecha: " + Format(CurFVU.MetaData.CreationDate, "dd/MM/yyyy H:mm")
        CurFun.InfoExtra += vbCrLf & "Tipo Intensidad: " + CurFVU.MetaData.IntensityType.ToString
        CurFun.InfoExtra += vbCrLf & "Unidad: " + CurFVU.MetaData.IntensityUnits.ToString

        CurFVU = Nothing

        Return CurFun

    End Function

    Private Sub frmExpVul_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' If this is the instance held by FrmPrin.VenExpVul, the handler ends here and skips the
        ' timer and WinLibre. Any other instance closes that one and clears the reference. Each
        ' step has its own Try so one failure does not stop the other.
        If Me Is FrmPrin.VenExpVul Then Exit Sub
        Try
            FrmPrin.VenExpVul.Close()
        Catch
        End Try

        Try
            FrmPrin.VenExpVul = Nothing
        Catch
        End Try

        TmClose.Enabled = False
        WinLibre()

    End Sub
    Private Sub btPlanPRI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPlanPRI.Click, btPlanANT.Click, btPlanSIG.Click, btPlanULT.Click
        ' Actualiza la vista de la función activa
        If lvFunIndi.SelectedIndices.Count = 0 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Dim i As Integer = lvFunIndi.SelectedIndices.Item(0)

        If sender Is btPlanPRI Then i = 0
        If sender Is btPlanANT Then i = i - 1
        If sender Is btPlanSIG Then i = i + 1
        If sender Is btPlanULT Then i = lvFunIndi.Items.Count - 1

        ' Clamps to the list, so previous on the first row and next on the last row keep the same
        ' row.
        If i < 0 Then i = 0
        If i > lvFunIndi.Items.Count - 1 Then i = lvFunIndi.Items.Count - 1

        lvFunIndi.Items(i).Selected = True
        lvFunIndi.Items(i).EnsureVisible()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBuscar.Click

        pfdVulner.FileName = ""
        pfdVulner.Multiselect = False
        pfdVulner.Title = My.Resources.ModVentanas.ConfBusVul1
        pfdVulner.Filter = My.Resources.ModVentanas.ConfBusVul2 + "|" + My.Resources.ModVentanas.ConfBusVul3
        pfdVulner.CheckFileExists = True
        pfdVulner.CheckPathExists = True
        pfdVulner.AddExtension = True

        If pfdVulner.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Call Open(pfdVulner.FileName)
        End If

    End Sub

    Private Sub lvFunIndi_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvFunIndi.SelectedIndexChanged

        ' Muestra información adicional del archivo abierto
        If lvFunIndi.SelectedIndices.Count = 0 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Dim Idx As Integer = lvFunIndi.SelectedIndices.Item(0)

        ' Muestra información extra del proyecto
        ' Se verifica si hay información extra para mostrar
        Dim ArcTemp As Integer = FreeFile()
        ' The text reaches the box through a temporary file that is loaded as plain text.
        Dim NameT As String = My.Computer.FileSystem.GetTempFileName()
        FileOpen(ArcTemp, NameT, OpenMode.Output)
        ' Se escribe el archivo temporal 
        Print(ArcTemp, LibFunVul.Archivos(Idx).InfoExtra)
        FileClose(ArcTemp)
        rtbProyPros.LoadFile(NameT, RichTextBoxStreamType.PlainText)
        My.Computer.FileSystem.DeleteFile(NameT)
        Dim Txt As String = ": "
        Dim Ini As Integer = 1
        Dim n As Integer

        Dim aux As New Font(rtbProyPros.Font.FontFamily, rtbProyPros.Font.Size + 3, FontStyle.Bold)
        ' Bolds each line's label through its colon. For "Creador: X", Ini is 1 and the colon is
        ' at 8, so 8 characters are selected. Searching for vbLf finds each line break whether it
        ' was written as CRLF or LF. When InStr finds none, Ini becomes 1 and the loop stops.
        While InStr(Ini, rtbProyPros.Text, Txt) > 0 And Ini < Len(rtbProyPros.Text) - 3
            n = InStr(Ini, rtbProyPros.Text, Txt) + 1
            rtbProyPros.SelectionStart = Ini - 1
            rtbProyPros.SelectionLength = n - Ini
            rtbProyPros.SelectionFont = aux
            Ini = InStr(Ini, rtbProyPros.Text, vbLf) + 1
            If Ini = 1 Then Exit While
        End While

        ActualGraf()
        Me.Cursor = Cursors.Default
        WinLibre()

    End Sub
    Private Sub ActualGraf()

        ' Dibuja el gráfico de vulnerabilidad
        If lvFunIndi.SelectedIndices.Count = 0 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Dim Idx As Integer = lvFunIndi.SelectedIndices.Item(0)
        Me.Cursor = Cursors.WaitCursor
        ' Se borra el gráfico
        Dim Ant As Image = pbVisPrevia.Image
        pbVisPrevia.Image = New Bitmap(pbVisPrevia.Width + 5, pbVisPrevia.Height + 5, Imaging.PixelFormat.Format24bppRgb)
        If Ant IsNot Nothing Then Ant.Dispose()

        Dim n As Integer

        Dim tr As Object = Nothing

        ' Se consulta sobre la curva a considerar
        Dim Serie(,) As Single
        If rbFisica.Checked Then
            ' Only the physical curve passes 100 as the last argument of GraficaXY. The human
            ' curve passes Nothing.
            tr = 100

            ReDim Serie(1, LibFunVul.Archivos(Idx).Fisica.TotPun - 1)

            For n = 0 To LibFunVul.Archivos(Idx).Fisica.TotPun - 1
                Serie(0, n) = LibFunVul.Archivos(Idx).Fisica.Curva(0, n)
                ' MDR is multiplied by 100 to match the "Daño(%)" axis, so 0.35 is plotted as 35.
                Serie(1, n) = LibFunVul.Archivos(Idx).Fisica.Curva(1, n) * 100.0!
            Next
        Else
            ReDim Serie(1, LibFunVul.Archivos(Idx).Humana.TotPun - 1)

            For n = 0 To LibFunVul.Archivos(Idx).Humana.TotPun - 1
                Serie(0, n) = LibFunVul.Archivos(Idx).Humana.Curva(0, n)
                Serie(1, n) = LibFunVul.Archivos(Idx).Humana.Curva(1, n) * 100.0!
            Next
            tr = Nothing
        End If

        ' Grafica la configuración establecida
        If Not GraficaXY(pbVisPrevia.Image, New Drawing.Font("Arial", 7), "Intensidad", "Daño(%)", NombreFILE(LibFunVul.Archivos(Idx).Archivo), Serie, tr) Then
            lbErrorGraf.Text = My.Resources.ModVentanas.VenVulErr2
            lbErrorGraf.Visible = True
        Else
            lbErrorGraf.Visible = False
        End If

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Actualiza el gráfico al cambiar entre la componente física y la humana
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub rbFisica_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbHumana.CheckedChanged, rbFisica.CheckedChanged
        ActualGraf()
    End Sub

    Private Sub TmClose_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmClose.Tick
        Dim tr As Boolean = False

        If Not Flotante Then
            TmClose.Enabled = False
            Exit Sub
        End If

        ' Verifica si el cursor se encuentra encima de la ventana
        ' Si existe el puntero adentro de la ventana, no se cierra
        Dim Rec As Point
        Dim Mos As Point
        ' A top-level form's Left and Top are screen coordinates, the same as Cursor.Position. A
        ' pointer on the edge counts as inside.
        Rec.Y = Me.Top
        Rec.X = Me.Left
        Mos = System.Windows.Forms.Cursor.Position

        If Mos.X < Rec.X Then tr = True
        If Mos.X > Rec.X + Me.Width Then tr = True
        If Mos.Y < Rec.Y Then tr = True
        If Mos.Y > Rec.Y + Me.Height Then tr = True

        If tr Then
            TmClose.Enabled = False
            ' The window is hidden and the parent repainted before Close.
            Me.Hide()
            FrmPrin.Refresh()
            ' Se obliga a refrescar la ventana padre, antes de continuar
            Retardo(0.1, True)
            WinLibre()
            Me.Close()
        End If

    End Sub

    Private Sub frmExpVul_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        ' Runs the pointer check at once, so losing focus with the pointer outside closes the
        ' window without waiting for the 5-second tick.
        TmClose_Tick(Nothing, Nothing)

    End Sub

    Private Sub frmExpVul_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim CurrentCI As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        Dim CurrentCulture As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentUICulture
        ' Only an ES culture gets the Spanish help file. Every other language gets the English
        ' one.
        Dim Lang As String = UCase(Mid(Threading.Thread.CurrentThread.CurrentCulture.IetfLanguageTag, 1, 2))
        Dim ArchivoAYuda As String
        If Not Lang = "ES" Then
            ArchivoAYuda = "CAPRA-GIS(EN).chm"
        Else
            ArchivoAYuda = "CAPRA-GIS.chm"
        End If
        hpAyuda.HelpNamespace = DIR_APP & "\" & ArchivoAYuda

    End Sub

End Class
