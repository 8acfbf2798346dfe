' Builds and controls the map view of the SAIGView control. The Imagen property composes an export
' bitmap from the plan, the grid and layer palettes, an overview inset, a caption and the
' calculation point. Read-only extent properties convert the drawing area's pixel corners to
' geographic units through Dib2GeoX/Dib2GeoY. The Herramienta setter either rezooms at once (zoom
' in, zoom out, extents) or repaints from the backup image and arms an interactive tool; the
' context menu handlers all route through it. Configuration setters raise CamCONF, which Cambios
' exposes. The nested VisAer class draws the overview by temporarily swapping the shared origin,
' scale, drawing size and Graphics, calling Redibujar into its own bitmap, and then restoring
' them.
Imports System.ComponentModel

Partial Public Class SAIGView
    Inherits System.Windows.Forms.UserControl


#Region " Campos y Propiedades Internas "

    '============================================================================
    '   CAMPOS Y PROPIEDADES INTERNAS
    '============================================================================

    '-- Control de refresco del panel --------------------------

    '-- Cursores ---------------------------------

    '-- Otros Campos Generales ---------------------------------

    '-- Objetos para trabajo interno ---------------------------

    '-- Campos para dibujado ----------------------------------

#End Region

#Region " Properties "

#Region " Generales "

    '----------------------------------------------------------------------------
    Public ReadOnly Property Imagen(Optional ByVal EXPAer As Boolean = True, Optional ByVal DibPunCAL As Boolean = True) As Image
        Get
            ' The output bitmap covers the whole control rather than only the plot area. Because
            ' of that, every element positioned relative to pbAreaGraf is shifted by
            ' pbAreaGraf.Left/Top. EXPAer turns the overview inset on or off, and DibPunCAL turns
            ' the calculation point on or off.
            Dim Brocha As SolidBrush
            Dim Fuente As Font
            Dim GrafIma As Graphics
            Dim GrilAct As Grilla
            Dim i As Integer
            Dim ImaPlano, ImaSal As Image
            Dim Pluma As New Pen(Color.White, 1)

            Brocha = New SolidBrush(Color.Red)

            ' The overview's visible-area frame is refreshed first so the inset copied below
            ' matches the current extent. Pixel (0, AltoGraf) is the bottom-left corner and
            ' (AnchoGraf, 0) the top-right, because screen Y grows downward.
            If Not IsNothing(VistaAerea) Then
                VistaAerea.DibAreaVis( _
                    Dib2GeoX(0), Dib2GeoY(AltoGraf), _
                    Dib2GeoX(AnchoGraf), Dib2GeoY(0), False)
            End If

            ' The backup image ImaResp is used as the plan source when it exists; otherwise the
            ' picture box's current image is used.
            If IsNothing(ImaResp) Then
                ImaPlano = CType(AreaPlano.Image.Clone(), Image)
            Else
                ImaPlano = CType(ImaResp.Clone(), Image)
            End If

            ' The bitmap is 24 bpp, so it has no alpha channel. The plan is drawn at the plot
            ' area's offset so it sits where it appears inside the control.
            ImaSal = New Bitmap(Me.Width, Me.Height, Imaging.PixelFormat.Format24bppRgb)
            RedCoord(ImaSal)
            GrafIma = Graphics.FromImage(ImaSal)
            GrafIma.DrawImage(ImaPlano, pbAreaGraf.Left, pbAreaGraf.Top)
            ' The plan gets a light grey frame, and the pen is then set back to white because the
            ' calculation point outline below reuses Pluma.
            Pluma.Color = Color.FromArgb(200, 200, 200)
            GrafIma.DrawRectangle(Pluma, pbAreaGraf.Left, pbAreaGraf.Top, ImaPlano.Width, ImaPlano.Height)
            Pluma.Color = Color.White

            GrilAct = GrillaActiva

            Dim PosX, PosY As Single
            Dim RecOrig, RecDest As Rectangle

            ' The grid palette is copied 1:1: the source rectangle starts at 0,0 with the
            ' destination's size, so nothing is scaled.
            If Not IsNothing(GrilAct) Then
                RecDest.X = GrilAct.GrillPal.Left + pbAreaGraf.Left
                RecDest.Y = GrilAct.GrillPal.Top + pbAreaGraf.Top
                RecDest.Height = GrilAct.GrillPal.Height
                RecDest.Width = GrilAct.GrillPal.Width
                RecOrig.X = 0
                RecOrig.Y = 0
                RecOrig.Height = RecDest.Height
                RecOrig.Width = RecDest.Width
                GrafIma.DrawImage(GrilAct.GrillPal.Imagen, RecDest, RecOrig, GraphicsUnit.Pixel)
                GrafIma.DrawRectangle(New Pen(Color.Black), RecDest)
            End If

            Dim Texto As String
            Dim TamTexto As SizeF

            ' Capas.Count is used as the inclusive upper index. Each layer's colour and scale
            ' palettes are composited with the same unscaled copy, but only when visible.
            For i = 0 To Capas.Count
                If Capas(i).PalCOLOR.Visible Then
                    RecDest.X = Capas(i).PalCOLOR.Left + pbAreaGraf.Left
                    RecDest.Y = Capas(i).PalCOLOR.Top + pbAreaGraf.Top
                    RecDest.Height = Capas(i).PalCOLOR.Height
                    RecDest.Width = Capas(i).PalCOLOR.Width
                    RecOrig.X = 0
                    RecOrig.Y = 0
                    RecOrig.Height = RecDest.Height
                    RecOrig.Width = RecDest.Width
                    GrafIma.DrawImage(Capas(i).PalCOLOR.Imagen, RecDest, RecOrig, GraphicsUnit.Pixel)
                    GrafIma.DrawRectangle(New Pen(Color.Black), RecDest)
                End If
                If Capas(i).PalESCALA.Visible Then
                    RecDest.X = Capas(i).PalESCALA.Left + pbAreaGraf.Left
                    RecDest.Y = Capas(i).PalESCALA.Top + pbAreaGraf.Top
                    RecDest.Height = Capas(i).PalESCALA.Height
                    RecDest.Width = Capas(i).PalESCALA.Width
                    RecOrig.X = 0
                    RecOrig.Y = 0
                    RecOrig.Height = RecDest.Height
                    RecOrig.Width = RecDest.Width
                    GrafIma.DrawImage(Capas(i).PalESCALA.Imagen, RecDest, RecOrig, GraphicsUnit.Pixel)
                    GrafIma.DrawRectangle(New Pen(Color.Black), RecDest)
                End If
            Next

            ' The inset takes one third of the output's shorter side, and the other side follows
            ' the overview's aspect ratio. Example: a 900x600 output gives height 200; a 300x210
            ' overview then gives width 300/(210/200) ≈ 286. The zero checks avoid dividing by
            ' zero on tiny outputs.
            If EXPAer And Not IsNothing(VistaAerea) Then
                If ImaSal.Width > ImaSal.Height Then
                    RecDest.Height = CInt(ImaSal.Height / 3)
                    If RecDest.Height > 0 Then
                        RecDest.Width = CInt(VistaAerea.Imagen.Width / (VistaAerea.Imagen.Height / RecDest.Height))
                    Else
                        RecDest.Width = 0
                    End If
                Else
                    RecDest.Width = CInt(ImaSal.Width / 3)
                    If RecDest.Width > 0 Then
                        RecDest.Height = CInt(VistaAerea.Imagen.Height / (VistaAerea.Imagen.Width / RecDest.Width))
                    Else
                        RecDest.Height = 0
                    End If
                End If
                ' The inset sits 5 px inside the top-right corner, with the same right margin as
                ' the plot area's left margin.
                RecDest.X = ImaSal.Width - RecDest.Width - pbAreaGraf.Left - 5
                RecDest.Y = pbAreaGraf.Top + 5
                GrafIma.DrawImage(VistaAerea.Imagen, RecDest)
                GrafIma.DrawRectangle(New Pen(Color.Black), RecDest)
            End If

            ' The caption's top is placed at the output height minus its measured height, so the
            ' text ends at the bottom edge, aligned with the plot's left side.
            Fuente = New Font("Arial", 12, FontStyle.Bold)
            Texto = "CAPRA-GIS"
            TamTexto = GrafIma.MeasureString(Texto, Fuente)
            GrafIma.DrawString(Texto, Fuente, New SolidBrush(Color.Silver), CSng(pbAreaGraf.Left), ImaSal.Height - TamTexto.Height)

            ' PCal is converted from geographic to plot pixels and then to control pixels. The -2
            ' offsets centre the 4x4 red dot with its white outline on the point.
            If DibPunCAL Then
                PosX = CSng(Geo2DibX(PCal.X))
                PosY = CSng(Geo2DibY(PCal.Y))
                PosX += pbAreaGraf.Left
                PosY += pbAreaGraf.Top
                GrafIma.FillEllipse(Brocha, PosX - 2, PosY - 2, 4, 4)
                GrafIma.DrawEllipse(Pluma, PosX - 2, PosY - 2, 4, 4)
            End If

            ' Only Pluma and Brocha are disposed here. The returned bitmap is new on every call,
            ' and mnuCopIma_Click passes it to the clipboard.
            Pluma.Dispose()
            Brocha.Dispose()

            Return ImaSal
        End Get
    End Property

    '----------------------------------------------------------------------------
    <SRCategory("General"), SRDisplayName("ProGriTxt17"), SRDescription("ProGriTxt18"), Browsable(True)> _
    Public Property EscalaPlano() As EscPlano
        Get
            Return TipEsc
        End Get
        Set(ByVal value As EscPlano)
            ' Every configuration setter in this file sets CamCONF, so Cambios reports the change.
            TipEsc = value
            CamCONF = True
        End Set
    End Property

    '----------------------------------------------------------------------------
    <SRCategory("General"), _
    SRDisplayName("ProGriTxt19"), _
     SRDescription("ProGriTxt20"), _
     Browsable(False)> Public Property ZoomMaximo() As Single
        Get
            Return ZMax
        End Get
        Set(ByVal value As Single)
            ' The value is stored as given; nothing here compares it with ZoomMinimo.
            ZMax = value
            CamCONF = True
        End Set
    End Property

    '----------------------------------------------------------------------------
    <SRCategory("General"), _
    SRDisplayName("ProGriTxt21"), _
     SRDescription("ProGriTxt22"), _
     Browsable(False)> Public Property ZoomMinimo() As Single
        Get
            Return ZMin
        End Get
        Set(ByVal value As Single)
            ZMin = value
            CamCONF = True
        End Set
    End Property

    '----------------------------------------------------------------------------
    <SRCategory("General"), _
    SRDisplayName("ProGriTxt23"), _
    SRDescription("ProGriTxt24"), _
     Browsable(True)> Public ReadOnly Property MinX() As Single
        Get
            Return Dib2GeoX(0)
        End Get
    End Property

    '----------------------------------------------------------------------------
    <SRCategory("General"), _
    SRDisplayName("ProGriTxt25"), _
     SRDescription("ProGriTxt26"), _
     Browsable(True)> Public ReadOnly Property MinY() As Single
        Get
            ' The minimum Y comes from the bottom pixel row (AltoGraf), because pixel Y grows
            ' downward while geographic Y grows upward.
            Return Dib2GeoY(AltoGraf)
        End Get
    End Property

    '----------------------------------------------------------------------------
    <SRCategory("General"), _
    SRDisplayName("ProGriTxt27"), _
     SRDescription("ProGriTxt28"), _
     Browsable(True)> Public ReadOnly Property MaxX() As Single
        Get
            Return Dib2GeoX(AnchoGraf)
        End Get
    End Property

    '----------------------------------------------------------------------------
    <SRCategory("General"), _
    SRDisplayName("ProGriTxt29"), _
     SRDescription("ProGriTxt30"), _
     Browsable(True)> Public ReadOnly Property MaxY() As Single
        Get
            ' The maximum Y comes from pixel row 0, the top of the drawing area.
            Return Dib2GeoY(0)
        End Get
    End Property

    '----------------------------------------------------------------------------
    <SRCategory("General"), _
       SRDisplayName("ProGriTxt31A"), _
     SRDescription("ProGriTxt32A"), _
     Browsable(True)> Public Property HabilitarRedibujado() As Boolean
        Get
            ' Returns true only when both the flag and the tmEvenRed timer are enabled, so it
            ' reads false if the timer was stopped elsewhere.
            Return ActivarREDIB And Me.tmEvenRed.Enabled
        End Get
        Set(ByVal value As Boolean)
            ActivarREDIB = value
            tmEvenRed.Enabled = value
            ' The interval is reset to 100 ms on every assignment, including when disabling.
            tmEvenRed.Interval = 100
        End Set
    End Property

    '----------------------------------------------------------------------------

    <SRCategory("General"), _
     SRDisplayName("ProGriTxt31"), _
     SRDescription("ProGriTxt32"), _
     Browsable(True)> Public Property Herramienta() As Comandos
        Get
            Return ComAct
        End Get
        Set(ByVal Val As Comandos)

            ' Setting -1 discards any base point left from a previous interactive tool. VentVal
            ' starts false and becomes true only in the cases that actually change the window.
            XBase = -1
            YBase = -1

            VentVal = False

            ApagarMensaje(True)

            ' The zoom in, zoom out and extents cases never assign ComAct, so the previously
            ' active tool stays selected after them. Only the interactive tools and Ninguno change
            ' ComAct.
            Select Case Val

                Case Comandos.ZoomMas
                    Dim difX, difY, Porc, OrigX, OrigY As Single
                    ' Example: a 1000-unit-wide view with Porc 0.8 becomes 800 wide, and the
                    ' origin moves right by 1000*(1-0.8)/2 = 100, so the centre stays put. With
                    ' 1.2 below, the width becomes 1200 and the origin moves by -100.
                    Porc = 0.8F
                    difX = ((Dib2GeoX(AnchoGraf) - Dib2GeoX(0)))
                    difY = ((Dib2GeoY(0) - Dib2GeoY(AltoGraf)))
                    OrigX = Dib2GeoX(0) + difX * (1 - Porc) / 2
                    OrigY = Dib2GeoY(AltoGraf) + difY * (1 - Porc) / 2
                    CentrarVentana(OrigX, OrigY, difX * Porc, difY * Porc)
                    VentVal = True

                Case Comandos.ZoomMenos
                    Dim difX, difY, Porc, OrigX, OrigY As Single
                    Porc = 1.2F
                    difX = Dib2GeoX(AnchoGraf) - Dib2GeoX(0)
                    difY = Dib2GeoY(0) - Dib2GeoY(AltoGraf)

                    OrigX = Dib2GeoX(0) + difX * (1 - Porc) / 2
                    OrigY = Dib2GeoY(AltoGraf) + difY * (1 - Porc) / 2

                    CentrarVentana(OrigX, OrigY, difX * Porc, difY * Porc)
                    VentVal = True

                ' Each interactive tool repaints the drawing buffer from ImaResp, which wipes any
                ' temporary drawing, then redraws the calculation point and refreshes before
                ' switching the cursor.
                Case Comandos.MoverVenta
                    pbAreaGraf.Cursor = MovVen
                    Graficos.Clear(pbAreaGraf.BackColor)
                    If Not IsNothing(ImaResp) Then
                        Graficos.DrawImage(ImaResp, 0, 0, AnchoImag, AltoImag)
                    End If
                    DibPunCal()
                    pbAreaGraf.Refresh()
                    ComAct = Val

                Case Comandos.ZoomDinamico
                    pbAreaGraf.Cursor = CurZoom
                    Graficos.Clear(pbAreaGraf.BackColor)
                    If Not (ImaResp Is Nothing) Then
                        Graficos.DrawImage(ImaResp, 0, 0, AnchoImag, AltoImag)
                    End If
                    DibPunCal()
                    pbAreaGraf.Refresh()
                    ComAct = Val

                Case Comandos.Seleccion
                    pbAreaGraf.Cursor = Cursors.Hand
                    Graficos.Clear(pbAreaGraf.BackColor)
                    If Not (ImaResp Is Nothing) Then
                        Graficos.DrawImage(ImaResp, 0, 0, AnchoImag, AltoImag)
                    End If
                    DibPunCal()
                    pbAreaGraf.Refresh()
                    ComAct = Val
                    ' Only selection starts tmEvenInfo.
                    tmEvenInfo.Enabled = True

                Case Comandos.ZoomVentana
                    pbAreaGraf.Cursor = Cursors.Cross
                    Graficos.Clear(pbAreaGraf.BackColor)
                    If Not (ImaResp Is Nothing) Then
                        Graficos.DrawImage(ImaResp, 0, 0, AnchoImag, AltoImag)
                    End If
                    DibPunCal()
                    pbAreaGraf.Refresh()
                    ComAct = Val

                Case Comandos.MedirDistancia
                    pbAreaGraf.Cursor = Cursors.Cross
                    Graficos.Clear(pbAreaGraf.BackColor)
                    If Not (ImaResp Is Nothing) Then
                        Graficos.DrawImage(ImaResp, 0, 0, AnchoImag, AltoImag)
                    End If
                    DibPunCal()
                    pbAreaGraf.Refresh()
                    ComAct = Val

                ' Extents is the union of the bounds of layers that are visible and not hidden,
                ' plus visible grids. The infinite starting values are replaced by the first bound
                ' found. If nothing qualifies, EncCap stays false and the window is left
                ' unchanged.
                Case Comandos.ZoomExtender
                    Dim MenPu, MaxPu As PointF
                    Dim EncCap As Boolean
                    Dim i As Integer

                    MenPu.X = Single.PositiveInfinity
                    MenPu.Y = Single.PositiveInfinity
                    EncCap = False

                    MaxPu.X = Single.NegativeInfinity
                    MaxPu.Y = Single.NegativeInfinity

                    For i = 0 To Capas.Count
                        If ((Capas(i).Visible And (Not Capas(i).Ocultar))) Then
                            If Capas(i).LMinX < MenPu.X Then
                                MenPu.X = Capas(i).LMinX
                                EncCap = True
                            End If
                            If Capas(i).LMinY < MenPu.Y Then
                                MenPu.Y = Capas(i).LMinY
                                EncCap = True
                            End If

                            If Capas(i).LMaxX > MaxPu.X Then
                                MaxPu.X = Capas(i).LMaxX
                                EncCap = True
                            End If
                            If Capas(i).LMaxY > MaxPu.Y Then
                                MaxPu.Y = Capas(i).LMaxY
                                EncCap = True
                            End If
                        End If
                    Next
                    For i = 0 To Grillas.Count
                        If Grillas(i).Visible Then
                            If Grillas(i).LMinX < MenPu.X Then
                                MenPu.X = Grillas(i).LMinX
                                EncCap = True
                            End If
                            If Grillas(i).LMinY < MenPu.Y Then
                                MenPu.Y = Grillas(i).LMinY
                                EncCap = True
                            End If

                            If Grillas(i).LMaxX > MaxPu.X Then
                                MaxPu.X = Grillas(i).LMaxX
                                EncCap = True
                            End If
                            If Grillas(i).LMaxY > MaxPu.Y Then
                                MaxPu.Y = Grillas(i).LMaxY
                                EncCap = True
                            End If
                        End If
                    Next

                    ' A zero-width or zero-height union, such as a single point, is widened by one
                    ' unit. Example: MinX = MaxX = 5 gives the range 5..6, which keeps
                    ' CentrarVentana away from a zero-size window.
                    If EncCap Then
                        If (MenPu.X = MaxPu.X) Then
                            MaxPu.X = MenPu.X + 1
                        End If
                        If (MenPu.Y = MaxPu.Y) Then
                            MaxPu.Y = MenPu.Y + 1
                        End If

                        CentrarVentana(MenPu, MaxPu)
                        VentVal = True
                    End If

                ' Ninguno restores the idle cursor and refreshes the window at the last known
                ' mouse position.
                Case Comandos.Ninguno
                    pbAreaGraf.Cursor = CurVacio
                    ComAct = Val
                    RefrescarVentana(LastMousePosX, LastMousePosY)
            End Select

            ' CamCONF is set and CambioHerramienta is raised for every value, including the
            ' immediate zoom cases.
            CamCONF = True

            RaiseEvent CambioHerramienta()
        End Set
    End Property

#End Region

#Region " Archivo "

    '----------------------------------------------------------------------------
    <SRCategory("Archivo"), _
    SRDisplayName("ProGriTxt33"), _
     SRDescription("ProGriTxt34"), _
     Browsable(False)> Public Property Cambios() As Boolean
        Get
            ' The setter lets callers clear or raise the same flag that the configuration setters
            ' set.
            Return CamCONF
        End Get
        Set(ByVal Val As Boolean)
            CamCONF = Val
        End Set
    End Property

#End Region

#Region " Apoyo "

    ''' <summary>
    ''' The Static local is created on first access and returned on every later call. Because the
    ''' property is Shared, all controls share one dialog, and its settings carry over between uses.
    ''' </summary>
    Protected Shared ReadOnly Property AbrirArchivo() As OpenFileDialog
        Get
            Static RetLita As New OpenFileDialog
            Return RetLita
        End Get
    End Property


#End Region

#End Region


#Region " Controles Pop Up "

    ''' <summary>
    ''' Menu handlers go through Herramienta so the base point reset, CamCONF and the
    ''' CambioHerramienta event all apply.
    ''' </summary>
    Private Sub mnuModSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuModSel.Click
        Me.Herramienta = Comandos.Seleccion
    End Sub

    Private Sub mnuModGraf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuModGraf.Click
        Me.Herramienta = Comandos.Ninguno
    End Sub

    Private Sub mnuVen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVen.Click
        Me.Herramienta = Comandos.ZoomVentana
    End Sub

    Private Sub mnuDes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDes.Click
        Me.Deshacer()
    End Sub

    Private Sub mnuRea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRea.Click
        Me.ReaHacer()
    End Sub

    Private Sub mnuMas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMas.Click
        Me.Herramienta = Comandos.ZoomMas
    End Sub

    Private Sub mnuMen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMen.Click
        Me.Herramienta = Comandos.ZoomMenos
    End Sub

    Private Sub mnuDin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDin.Click
        Me.Herramienta = Comandos.ZoomDinamico
    End Sub

    Private Sub mnuExt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExt.Click
        Me.Herramienta = Comandos.ZoomExtender
    End Sub

    Private Sub mnuMovVent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMovVent.Click
        Me.Herramienta = Comandos.MoverVenta
    End Sub

    Private Sub mnuCopIma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopIma.Click
        ' Imagen with default arguments includes the overview inset and the calculation point.
        ' True keeps the data on the clipboard after the application exits.
        Clipboard.SetDataObject(Imagen, True)
        RaiseEvent MensajeProceso(My.Resources.ContRes.ContSAIGTxt46)
    End Sub

    Private Sub mnuCan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCan.Click
        Me.Herramienta = Comandos.Ninguno
    End Sub

    Private Sub mnuRedibujar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRedibujar.Click
        Me.Regenerar()
    End Sub

    Private Sub mnuMedirDis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMedirDis.Click
        Me.Herramienta = Comandos.MedirDistancia
    End Sub


#End Region

#Region " Otras Clases "

    '============================================================================
    ' CONTROL AUXILIAR PARA LA VISTA AEREA
    '============================================================================

    Partial Public Class VisAer

#Region " Campos y Propiedades Internas "

        ''' <summary>
        ''' The picture box the overview is drawn into; its Image is the overview's drawing buffer.
        ''' </summary>
        Private WithEvents ControlGraf As PictureBox 'AreaPlano For Àérea

        ''' <summary>
        ''' EscAer is pixels per geographic unit, and Orx/Ory are the geographic origin of the
        ''' overview. All three are computed in CrearVisAerea and installed only during
        ''' GenerarVista.
        ''' </summary>
        Private EscAer As Double = 1
        Private Orx As Double = 0
        Private Ory As Double = 0
        ''' <summary>
        ''' AltGraf is the drawable height and excludes a 10 px strip at the bottom of the bitmap.
        ''' </summary>
        Private AltGraf, AncGraf As Integer
        Private PlanoAereo As Image
        Private GrafAereo As Graphics

        Private ComAer As ComandosAerea = ComandosAerea.Ninguno
        Private PosIniX As Double = -1
        Private PosIniY As Double = -1
        Private MenuConVis As ContextMenuStrip

#End Region

#Region " Element constructor "

        '==========================================================================
        ' CONSTRUCTOR
        '==========================================================================

        Public Sub New(ByVal VistaAerea As PictureBox)
            ' With a null picture box the object is left without a bitmap, and CrearVisAerea
            ' returns early for it.
            ControlGraf = VistaAerea

            If IsNothing(ControlGraf) Then
                Exit Sub
            End If

            ControlGraf.Font = New Font("Arial", 7)

            ' The bitmap is AltGraf + 10 high, while fitting and drawing use only AltGraf, leaving
            ' the bottom strip outside the fitted map.
            AltGraf = ControlGraf.ClientSize.Height - 10
            AncGraf = ControlGraf.ClientSize.Width

            ' A picture box smaller than 10 px high or with zero width gets no bitmap, and
            ' GrafAereo stays Nothing.
            If (AltGraf > 0) And AncGraf > 0 Then
                ControlGraf.Image = New Bitmap(AncGraf, AltGraf + 10, Imaging.PixelFormat.Format24bppRgb)
                GrafAereo = Graphics.FromImage(ControlGraf.Image)
                GrafAereo.Clear(ControlGraf.BackColor)
            End If

            CrearVisAerea()

            ' Only this constructor creates the context menu; the font overload leaves MenuConVis
            ' as Nothing.
            MenuConVis = New ContextMenuStrip
            MenuConVis.ImageList = Iconos
        End Sub

        ''' <summary>
        ''' Same as the first constructor, except that it uses the caller's font and creates no
        ''' context menu.
        ''' </summary>
        Public Sub New(ByVal VistaAerea As PictureBox, ByVal Fuente As Font)
            ControlGraf = VistaAerea

            If IsNothing(ControlGraf) Then
                Exit Sub
            End If

            ControlGraf.Font = Fuente

            AltGraf = ControlGraf.ClientSize.Height - 10
            AncGraf = ControlGraf.ClientSize.Width

            If (AltGraf > 0) And AncGraf > 0 Then
                ControlGraf.Image = New Bitmap(AncGraf, AltGraf + 10, Imaging.PixelFormat.Format24bppRgb)
                GrafAereo = Graphics.FromImage(ControlGraf.Image)
                GrafAereo.Clear(ControlGraf.BackColor)
            End If

            CrearVisAerea()
        End Sub

#End Region

#Region " Funciones Internas "

        ''' <summary>
        ''' Fits the union of bounds of layers flagged Aerea into the overview. Capas.Count is the
        ''' inclusive upper index.
        ''' </summary>
        Public Sub CrearVisAerea()
            Dim i As Integer
            Dim MayX, MayY As Double
            Dim MenX As Double = 1.0E+50
            Dim MenY As Double = 1.0E+50

            MayX = -1.0E+50
            MayY = -1.0E+50
            Dim EncCap As Boolean = False

            If IsNothing(ControlGraf) Then Exit Sub

            For i = 0 To Capas.Count
                If Capas(i).Aerea Then
                    If Capas(i).LMinX < MenX Then
                        MenX = Capas(i).LMinX
                        EncCap = True
                    End If
                    If Capas(i).LMinY < MenY Then
                        MenY = Capas(i).LMinY
                        EncCap = True
                    End If

                    If Capas(i).LMaxX > MayX Then
                        MayX = Capas(i).LMaxX
                        EncCap = True
                    End If
                    If Capas(i).LMaxY > MayY Then
                        MayY = Capas(i).LMaxY
                        EncCap = True
                    End If
                End If
            Next

            ' With no Aerea layer the previous origin and scale are kept and the view is redrawn
            ' with them.
            If Not EncCap Then
                GenerarVista()
                Exit Sub
            End If

            Orx = MenX
            Ory = MenY

            ' The smaller of the two scales is chosen so both spans fit. Example: 200x100 px and
            ' an extent of 1000x300 give 0.2 versus 0.333, so 0.2.
            If (AncGraf / (MayX - MenX) < AltGraf / (MayY - MenY)) Then
                EscAer = AncGraf / (MayX - MenX)
            Else
                EscAer = AltGraf / (MayY - MenY)
            End If

            ' A zero span makes the divisions above non-finite, so the scale falls back to 1.
            If (((MayY - MenY) = 0) Or ((MayX - MenX) = 0)) Then
                EscAer = 1
            End If

            ' Centres the extent by splitting the leftover space. Continuing the example: X gets
            ' (200/0.2 - 1000)/2 = 0, and Y gets (100/0.2 - 300)/2 = 100, so 100 units of margin
            ' go above and below.
            Orx -= (AncGraf / EscAer - (MayX - MenX)) / 2
            Ory -= (AltGraf / EscAer - (MayY - MenY)) / 2

            GenerarVista()
        End Sub

        ''' <summary>
        ''' Simply recomputes the fit and redraws.
        ''' </summary>
        Public Sub RedibujarAerea()
            CrearVisAerea()
        End Sub

        ''' <summary>
        ''' Draws the overview by borrowing the main drawing pipeline: it saves the shared view
        ''' state, installs the overview's state, calls Redibujar and then restores everything. Any
        ''' step moved outside the save/restore pair would leave the main view drawing with the
        ''' overview's origin, scale or Graphics.
        ''' </summary>
        Private Sub GenerarVista()
            Dim PlanoAux As Image
            Dim ActREDI As Boolean
            Dim vector() As Boolean

            Dim CamGra As Graphics
            Dim OXa, OYa, ESCa As Double
            Dim PaletaAux As Paleta
            Dim PosY, PosX, xAux, yAux As Double
            Dim i As Integer
            Dim posPaleC() As Point
            Dim posPaleEsc() As Point
            Dim visiPaleC() As Boolean
            Dim visiPaleEsc() As Boolean
            ' The visibility switched and put back for the overview is no change of the map.
            Dim CamAnt As Boolean = CamCONF

            CancelarUndo = True

            If IsNothing(ImaResp) Then Exit Sub

            ' ImaResp is cloned and put back at the end, so the main view's backup image is the
            ' one from before the overview redraw.
            PlanoAux = ImaResp.Clone()

            ' The caller's ActivarREDIB is saved; the flag is kept false while layer state is
            ' changed, true around Redibujar, and restored at the end.
            ActREDI = ActivarREDIB

            ' The arrays get Capas.Count + 1 elements, matching the 0..Capas.Count loops.
            If Capas.Count >= 0 Then
                ReDim vector(Capas.Count)
                ReDim posPaleC(Capas.Count)
                ReDim visiPaleC(Capas.Count)
                ReDim visiPaleEsc(Capas.Count)
                ReDim posPaleEsc(Capas.Count)
            End If

            ActivarREDIB = False ' Si estaba activado se asegura que no lo vuelva a hacer

            ' Each layer's visibility and its palettes' visibility and positions are saved. Only
            ' layers flagged Aerea are then shown for the overview.
            For i = 0 To Capas.Count
                vector(i) = (Capas(i).Visible And SiNO.Si)
                visiPaleC(i) = (Capas(i).PalCOLOR.Visible And SiNO.Si)
                visiPaleEsc(i) = (Capas(i).PalESCALA.Visible And SiNO.Si)
                posPaleC(i).Y = Capas(i).PalCOLOR.Top
                posPaleC(i).X = Capas(i).PalCOLOR.Left
                posPaleEsc(i).Y = Capas(i).PalESCALA.Top
                posPaleEsc(i).X = Capas(i).PalESCALA.Left
                Capas(i).Visible = Capas(i).Aerea
            Next
            ActivarREDIB = True

            ' The main view's origin, scale and mouse position are saved, and the overview's
            ' fitted values are installed.
            OXa = OrigX
            OYa = OrigY
            ESCa = Esc

            PosY = LastMousePosY
            PosX = LastMousePosX

            OrigX = Orx
            OrigY = Ory
            Esc = EscAer

            'asigno los valores para la vista aerea y  almaceno los anteriores
            CamGra = Graficos
            ' Drawing size and Graphics are switched to the overview buffer. The mouse position is
            ' set to -100 and the image size to 0 for the duration of the redraw.
            AltoGraf = AltGraf
            AnchoGraf = AncGraf
            LastMousePosX = -100
            LastMousePosY = -100
            AltoImag = 0
            AnchoImag = 0
            Graficos = GrafAereo

            Graficos.Clear(ControlGraf.BackColor)
            CancelUndo = True
            ' Redibujar paints into GrafAereo, that is, ControlGraf.Image, and a copy is kept in
            ' PlanoAereo.
            Redibujar(False, False, False) 'redibujo sobre el bufer de la vista aerea
            PlanoAereo = CType(ControlGraf.Image.Clone(), Image)
            CancelUndo = False
            ActivarREDIB = False

            ' Layer visibility and palette visibility and positions are put back from the
            ' snapshot.
            For i = 0 To Capas.Count
                Capas(i).Visible = vector(i)
                Capas(i).PalCOLOR.Visible = visiPaleC(i)
                Capas(i).PalESCALA.Visible = visiPaleEsc(i)
                Capas(i).PalCOLOR.Top = posPaleC(i).Y
                Capas(i).PalCOLOR.Left = posPaleC(i).X
                Capas(i).PalESCALA.Top = posPaleEsc(i).Y
                Capas(i).PalESCALA.Left = posPaleEsc(i).X
            Next
            ActivarREDIB = True


            If Not IsNothing(PaletaAux) Then
                PaletaAux.Visible = SiNO.Si
            End If

            ' Origin, scale and mouse position are restored. The drawing size is re-read from
            ' AreaPlano's client size instead of the saved values.
            OrigX = OXa
            OrigY = OYa
            Esc = ESCa
            LastMousePosY = CType(PosY, Integer)
            LastMousePosX = CType(PosX, Integer)

            AltoGraf = AreaPlano.ClientSize.Height
            AnchoGraf = AreaPlano.ClientSize.Width
            Graficos = CamGra
            ' With the main view's transform back in place, its current extent is framed on the
            ' overview.
            DibAreaVis( _
            Dib2GeoX(0), Dib2GeoY(AltoGraf), _
            Dib2GeoX(AnchoGraf), Dib2GeoY(0), False)

            ActivarREDIB = ActREDI

            xAux = LastMousePosX
            yAux = LastMousePosY
            LastMousePosX = xAux
            LastMousePosY = yAux

            ImaResp = PlanoAux
            PlanoAux = Nothing
            CamCONF = CamAnt
            CancelarUndo = False
        End Sub

        ''' <summary>
        ''' Redraws only the visible-area frame on the overview, using the main view's current
        ''' pixel-corner extent; it does nothing when VistaAerea is Nothing.
        ''' </summary>
        Public Sub RedibujarSeccionAerea()
            If Not IsNothing(VistaAerea) Then
                VistaAerea.DibAreaVis( _
                    Dib2GeoX(0), Dib2GeoY(AltoGraf), _
                    Dib2GeoX(AnchoGraf), Dib2GeoY(0), False)
            End If
        End Sub

#End Region

    End Class

#End Region

End Class
