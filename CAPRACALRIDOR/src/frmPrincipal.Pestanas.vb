' Drives the vertical tab strip that switches between the consultation panels in PansCons, the
' floating and redocking of four tool panels in frmVenHerr windows, and the data explorer that
' loads grids, shapes and projects and keeps the list of registered folders. RedibTABS draws the
' strip into a bitmap on pcFondHerr and fills PosUbiY with the tab boundaries. TabACTUAL reads
' those boundaries for hover and click hit-tests, and a click passes the tab index as a string
' into btnConSIG_Click, which animates the change with DibPorcTAB. ConAct holds the selected panel
' index across these handlers, and GrafTABS is the Graphics created over the strip bitmap in
' pcFondHerr_SizeChanged. Registered folders live in application settings as a TOTAL count plus
' entries UBI1..UBIn.
Option Explicit On

Imports SAIG.SAIGView

Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Switches the visible consultation panel: sender is btConSIG (next), btConANT (previous) or a
    ''' string holding the target index, as pcFondHerr_MouseClick passes it. The static cancel flag
    ''' drops any call that arrives while an animation is running, because Application.DoEvents
    ''' inside the loops lets further clicks be processed.
    ''' </summary>
    Protected Friend Sub btnConSIG_Click(ByVal sender As Object, e As EventArgs) Handles btConSIG.Click, btConANT.Click
        Static cancel As Boolean = False
        If cancel = True Then Exit Sub
        Call WinOcupada()
        cancel = True
        Application.DoEvents()

        Dim altinicio As Integer, TANT As Integer
        Dim cont As Single

        altinicio = ConAct

        ' TANT keeps the previous index so it can be restored if the target is disabled, and so
        ' its tab can be drawn as deselected.
        TANT = altinicio

        If sender Is btConSIG Then
            ConAct = ConAct + 1
        ElseIf sender Is btConANT Then
            ConAct = ConAct - 1
        ElseIf VarType(sender) = VariantType.String Then
            ' CInt accepts the leading space that Str puts before positive numbers.
            ConAct = CInt(sender)
        End If

        ' The index wraps at both ends: with four panels, next from 3 goes to 0 and previous from
        ' 0 goes to 3.
        If ConAct > UBound(PansCons) Then
            ConAct = 0
        ElseIf ConAct < 0 Then
            ConAct = UBound(PansCons)
        End If

        Application.DoEvents()

        ' A disabled target cancels the switch and restores the previous index.
        If PansCons(ConAct).Enabled = False Then
            ConAct = TANT
            cancel = False
            Exit Sub
        End If

        ' The panel starts at pnGruHer.Width + 100, to the right of its final PosLef position, and
        ' is brought to the front so it covers the old panel while sliding.
        PansCons(ConAct).SuspendLayout()
        altinicio = pnGruHer.Width + 100
        PansCons(ConAct).Left = pnGruHer.Width + 100
        PansCons(ConAct).Visible = True
        PansCons(ConAct).BringToFront()

        ' Passes 1.0, 0.85, 0.70, 0.55, 0.40, 0.25 and 0.10 to DibPorcTAB at 30 ms intervals. The
        ' step of -15 never lands on 0, so the explicit 0 call below finishes the new tab, and
        ' TANT gets 1.
        For altinicio = 100 To 0 Step -15
            Call DibPorcTAB(altinicio / 100, ConAct, True)
            Call Retardo(0.03, True)
        Next altinicio

        Call DibPorcTAB(0, ConAct, True)
        Call DibPorcTAB(1, TANT, True)


        ' The step starts at 5 px and grows 0.5 px per move, so the panel accelerates. Within 23
        ' px of PosLef each move passes 1 - distance/23 to DibPorcTAB (distance 10 gives about
        ' 0.57), waits 50 ms and resets the step to 5, so the final approach moves in 5 px steps.
        cont = 5
        altinicio = pnGruHer.Width + 10

        ' The loop stops once the position reaches or passes PosLef, and any overshoot is
        ' corrected by setting Left exactly afterwards.
        Do Until altinicio <= PosLef
            PansCons(ConAct).Left = altinicio
            altinicio = CInt(altinicio - cont)
            cont = cont + 0.5

            If altinicio - PosLef < 23 Then
                Call DibPorcTAB(1 - ((altinicio - PosLef) / 23), ConAct, False)
                Call Retardo(0.05, True) : cont = 5
            Else
                Application.DoEvents()
            End If
        Loop

        PansCons(ConAct).Left = PosLef
        PansCons(ConAct).BorderStyle = BorderStyle.None

        Dim lng As Integer
        ' The other panels are hidden only after the animation, so the old panel stays visible
        ' beneath the new one while it slides in.
        For lng = 0 To UBound(PansCons)
            If lng <> ConAct Then
                PansCons(lng).Visible = False
            End If
        Next lng

        PansCons(ConAct).ResumeLayout(True)
        cancel = False
        Call WinLibre()
    End Sub

    ''' <summary>
    ''' NoMoveMouse stops the hover handler from redrawing during the switch, and ModoENTRADA
    ''' ignores clicks while a switch is in progress. Clicks outside a tab, on a disabled tab or on
    ''' the current tab change nothing.
    ''' </summary>
    Private Sub pcFondHerr_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pcFondHerr.MouseClick
        Static ModoENTRADA As Boolean = False

        If ModoENTRADA = True Then Exit Sub
        NoMoveMouse = True
        Dim TABQCONSULTO As Integer = TabACTUAL(e.X, e.Y)

        If TABQCONSULTO < 0 Then Exit Sub
        If ConAct = TABQCONSULTO Then Exit Sub
        ModoENTRADA = True

        ' The index goes in as sender in string form, so btnConSIG_Click takes its direct-index
        ' branch.
        btnConSIG_Click(Str(TABQCONSULTO), Nothing)
        ModoENTRADA = False
        NoMoveMouse = False
    End Sub
    ''' <summary>
    ''' IndActOVER remembers the last hovered tab, so moving within the same tab does not redraw.
    ''' Entering another tab redraws the strip without refreshing, then paints a blue gradient edge
    ''' and top and bottom lines on the hovered tab. Hovering over the selected tab shows only the
    ''' plain strip.
    ''' </summary>
    Private Sub pcFondHerr_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pcFondHerr.MouseMove
        Static IndActOVER As Integer = -1
        If NoMoveMouse = True Then Exit Sub

        Dim cont As Integer = TabACTUAL(e.X, e.Y)


        If cont < 0 Then
            pcFondHerr.Cursor = Cursors.Arrow
        Else
            pcFondHerr.Cursor = Cursors.Hand
            If IndActOVER = cont Then Exit Sub
            RedibTABS(ConAct, False)
            If ConAct = cont Then IndActOVER = cont : pcFondHerr.Refresh() : Exit Sub

            Dim lapLINE As New Pen(Color.RoyalBlue)
            ' The rectangle spans the tab from its top boundary to 3 px above the next one, the
            ' same gap RedibTABS leaves between tabs.
            Dim rect As Rectangle = New Rectangle(PosLef - 23, PosUbiY(cont), 4, PosUbiY(cont + 1) - PosUbiY(cont) - 3)
            Dim fondtap As Brush = New Drawing2D.LinearGradientBrush(rect, Color.RoyalBlue, Color.White, Drawing2D.LinearGradientMode.Horizontal)

            GrafTABS.FillRectangle(fondtap, rect)
            GrafTABS.DrawLine(lapLINE, PosLef - 23, PosUbiY(cont), PosLef - 10, PosUbiY(cont))
            GrafTABS.DrawLine(lapLINE, PosLef - 23, PosUbiY(cont + 1) - 3, PosLef - 10, PosUbiY(cont + 1) - 3)
            pcFondHerr.Refresh()
            IndActOVER = cont

        End If
    End Sub
    ''' <summary>
    ''' A zero width or height would make the Bitmap constructor throw, so the rebuild waits for a
    ''' real size. The bitmap and GrafTABS are then recreated at the new size and the tabs redrawn.
    ''' </summary>
    Private Sub pcFondHerr_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pcFondHerr.SizeChanged
        If pcFondHerr.Width = 0 Then Exit Sub
        If pcFondHerr.Height = 0 Then Exit Sub
        pcFondHerr.Image = New Bitmap(pcFondHerr.Width, pcFondHerr.Height)
        GrafTABS = Graphics.FromImage(pcFondHerr.Image)
        Call RedibTABS(ConAct, True)
    End Sub
    ''' <summary>
    ''' X must fall strictly between PosLef - 23 and PosLef - 5, which is the tab column, and Y must
    ''' lie inside a tab's span from PosUbiY(i) to PosUbiY(i+1) - 3. This relies on PosUbiY holding
    ''' one more entry than PansCons, as RedibTABS leaves it. Returns the panel index, or -1 when
    ''' nothing matches; a disabled panel's tab never matches.
    ''' </summary>
    Private Function TabACTUAL(ByVal X As Integer, ByVal Y As Integer) As Integer
        Dim lng As Integer
        TabACTUAL = -1

        If X > PosLef - 23 And X < PosLef - 5 Then
            For lng = 1 To UBound(PosUbiY)
                If Y >= PosUbiY(lng - 1) And Y <= PosUbiY(lng) - 3 AndAlso PansCons(lng - 1).Enabled Then
                    TabACTUAL = lng - 1
                    Exit For
                End If
            Next lng

        End If
    End Function
    ''' <summary>
    ''' Redraws the whole strip into GrafTABS and rebuilds PosUbiY, so TabACTUAL works on fresh
    ''' boundaries only after it runs. The frame is drawn around PansCons(1), whose geometry serves
    ''' for all panels. Tabs stack downward from 5 px below that panel's top, and each label is
    ''' drawn rotated to read bottom to top.
    ''' </summary>
    Public Sub RedibTABS(ByVal TABACT As Integer, Optional ByVal Redibujar As Boolean = True)
        Dim lapLINE As New Pen(Color.RoyalBlue)
        Dim ancho, lng As Integer
        Dim mifuente As Font
        Dim fondtap As Drawing2D.LinearGradientBrush

        If IsNothing(PansCons) Then Exit Sub
        Dim cepillo As New SolidBrush(Color.RoyalBlue)
        GrafTABS.Clear(Color.White)

        GrafTABS.DrawRectangle(lapLINE, PosLef - 2, PansCons(1).Top - 2, PansCons(1).Width + 3, PansCons(1).Height + 4)
        Dim Ubi As Integer = PansCons(1).Top + 5
        Dim rect As Rectangle
        ancho = 70
        ReDim PosUbiY(UBound(PansCons))

        For lng = 0 To UBound(PansCons)
            PosUbiY(lng) = Ubi

            If lng = TABACT Then
                mifuente = New Font("Arial", 8, FontStyle.Bold)
            Else
                mifuente = New Font("Arial", 8, FontStyle.Regular)
            End If
            Dim cadsize As SizeF = GrafTABS.MeasureString(PansCons(lng).Tag, mifuente)
            ' Example: a label 56 px wide gives ancho 70, so the tab outline covers Ubi to Ubi +
            ' 67 and the next tab starts at Ubi + 70, leaving a 3 px gap.
            ancho = cadsize.Width + 14

            ' The selected tab gets an orange gradient edge and a 2 px white line over the frame
            ' at PosLef - 2, so it appears joined to the panel area.
            If lng = TABACT Then
                rect = New Rectangle(PosLef - 23, Ubi, 4, ancho - 3)

                fondtap = New Drawing2D.LinearGradientBrush(rect, Color.DarkOrange, Color.White, Drawing2D.LinearGradientMode.Horizontal)
                GrafTABS.FillRectangle(fondtap, rect)


                lapLINE.Color = Color.RoyalBlue
                lapLINE.Width = 1
                GrafTABS.DrawRectangle(lapLINE, PosLef - 23, Ubi, 21, ancho - 3)
                lapLINE.Color = Color.White
                lapLINE.Width = 2
                GrafTABS.DrawLine(lapLINE, PosLef - 2, Ubi + 1, PosLef - 2, Ubi + ancho - 3)
            Else
                lapLINE.Color = Color.RoyalBlue
                lapLINE.Width = 1
                GrafTABS.DrawRectangle(lapLINE, PosLef - 23, Ubi, 21, ancho - 3)
            End If
            ' The origin moves to near the tab's bottom-left and the drawing is rotated, so text
            ' drawn at (0,0) runs upward along the tab. ResetTransform afterwards keeps the next
            ' tab in plain coordinates.
            GrafTABS.TranslateTransform(PosLef - 18, Ubi + ancho - 8)
            GrafTABS.RotateTransform(-90)

            ' The last panel's label is black or gray and the others are blue or silver; a
            ' disabled panel gets the lighter colour in both cases.
            If lng <> UBound(PansCons) Then
                If PansCons(lng).Enabled = True Then
                    cepillo.Color = Color.RoyalBlue
                Else
                    cepillo.Color = Color.Silver
                End If
            Else
                If PansCons(lng).Enabled = True Then
                    cepillo.Color = Color.Black
                Else
                    cepillo.Color = Color.Gray
                End If
            End If
            GrafTABS.DrawString(PansCons(lng).Tag, mifuente, cepillo, 0, 0)
            GrafTABS.ResetTransform()
            Ubi = Ubi + ancho
        Next lng
        ' After the loop lng equals UBound(PansCons) + 1, so this adds one entry holding the
        ' bottom of the last tab, the closing boundary TabACTUAL needs.
        ReDim Preserve PosUbiY(lng)
        PosUbiY(lng) = Ubi
        If Redibujar = True Then pcFondHerr.Refresh()
        mifuente.Dispose()
        lapLINE.Dispose()
        cepillo.Dispose()
        fondtap.Dispose()
    End Sub

    ''' <summary>
    ''' The button's parent panel is hidden. When that panel is floating in a frmVenHerr window, the
    ''' window is closed too (the name is compared in uppercase), and ActBotonesHerra runs
    ''' afterwards.
    ''' </summary>
    Private Sub btCerrarWIN1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCerrarWIN1.Click, btCerrarWIN3.Click, btCerrarWIN2.Click, btCerrarWIN4.Click
        Dim elpanel As Panel = sender.Parent
        elpanel.Visible = False

        If UCase(elpanel.Parent.Name) = "FRMVENHERR" Then
            Dim elform As frmVenHerr = elpanel.Parent
            elform.Close()
        End If
        ActBotonesHerra()
    End Sub
    '-------------------------------------------------------------------
    'Vuelve a acoplar en la ventana un panel traído de su ventana propia
    '(frmVenHerr) y deja los paneles en su orden de acoplado
    '-------------------------------------------------------------------
    Friend Sub AcoplarPanel(ByVal Quepanel As Panel, ByVal PanelDock As DockStyle)
        ' The border goes first: placing the panel then lays out its anchored buttons (^, X)
        ' in the client area that the border leaves.
        Quepanel.BorderStyle = BorderStyle.Fixed3D
        Quepanel.Parent = tscContFONDO.ContentPanel
        Quepanel.Dock = PanelDock
        ' Hidden and shown again, the panel moved out of the hidden form draws its controls.
        If Quepanel.Visible Then Quepanel.Hide() : Quepanel.Show()
        ' A control at the back of the z-order docks first, so the panels are put back in their
        ' first order: pnGruHer at the outer edge, then the grid, the explorer and the wizard.
        pnAsisCALC.SendToBack() : pnExpDat.SendToBack() : pnGridDat.SendToBack() : pnGruHer.SendToBack()
    End Sub

    ''' <summary>
    ''' Draws the control's Tag as white bold text reading bottom to top, centred across the width
    ''' and starting 3 px above the bottom, on a new bitmap cleared to BackColor. Example: width 20
    ''' and text height 14 give an x offset of 3. Zero-size controls are skipped because a Bitmap
    ''' needs positive dimensions.
    ''' </summary>
    Private Sub DibujarControlVertical(ByVal Control As PictureBox)
        Dim fondtap As New SolidBrush(Color.White)
        Dim grafTEMP As Graphics
        If Control.Width <= 0 Or Control.Height <= 0 Then Exit Sub
        Control.Image = New Bitmap(Control.Width, Control.Height, Drawing.Imaging.PixelFormat.Format24bppRgb)
        grafTEMP = Graphics.FromImage(Control.Image)

        Dim mifuente As Font = New Font("Arial", 8, FontStyle.Bold)
        grafTEMP.Clear(Control.BackColor)

        Dim cadsize As SizeF = grafTEMP.MeasureString(Control.Tag, mifuente)


        grafTEMP.TranslateTransform((Control.Width - cadsize.Height) / 2, Control.Height - 3)

        grafTEMP.RotateTransform(-90)
        grafTEMP.DrawString(Control.Tag, mifuente, fondtap, 0, 0)
        grafTEMP.ResetTransform()


        Control.Refresh()
    End Sub

    ''' <summary>
    ''' Toggles one of four tool panels between docked and floating, depending on which button was
    ''' pressed. The form and saigConPLANO are disabled and their layout suspended during the move,
    ''' and both are restored at the end whichever branch runs.
    ''' </summary>
    Public Sub btDesWIN3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDesWIN1.Click, btDesWIN3.Click, btDesWIN2.Click, btDesWIN4.Click
        Me.Enabled = False
        saigConPLANO.Enabled = False
        Me.SuspendLayout()
        saigConPLANO.SuspendLayout()

        Dim NewIcon As Icon
        Dim Quepanel As Panel
        Dim PanelDock As DockStyle

        ' For three of the panels the dock side is read from the panel itself, which keeps its
        ' Dock while floating, so redocking restores the same side. The grid panel is given Fill
        ' while floating, so its side is fixed to Bottom.
        If sender Is btDesWIN1 Then
            Quepanel = pnGruHer
            PanelDock = Quepanel.Dock
        ElseIf sender Is btDesWIN2 Then
            Quepanel = pnExpDat
            PanelDock = Quepanel.Dock
        ElseIf sender Is btDesWIN3 Then
            Quepanel = pnGridDat
            PanelDock = DockStyle.Bottom
        ElseIf sender Is btDesWIN4 Then
            Quepanel = pnAsisCALC
            PanelDock = Quepanel.Dock
        End If

        ' A docked panel has the container's content panel as its parent; any other parent is
        ' treated as its frmVenHerr window. The icon, border style and taskbar setting differ per
        ' panel, and only the grid's window is sizable.
        If Quepanel.Parent Is tscContFONDO.ContentPanel Then
            ' Desimpactar ventana
            Dim elform As New frmVenHerr


            If sender Is btDesWIN1 Then
                elform.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow
                elform.ShowInTaskbar = False
                Dim bmp As New Bitmap(IconHer.Images(26))
                NewIcon = Icon.FromHandle(bmp.GetHicon)
            ElseIf sender Is btDesWIN2 Then
                elform.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow
                elform.ShowInTaskbar = False
                Dim bmp As New Bitmap(IconHer.Images(51))
                NewIcon = Icon.FromHandle(bmp.GetHicon)
            ElseIf sender Is btDesWIN3 Then
                Dim bmp As New Bitmap(IconHer.Images(32))
                NewIcon = Icon.FromHandle(bmp.GetHicon)
                elform.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
                elform.ShowInTaskbar = True
                Quepanel.Dock = DockStyle.Fill
            ElseIf sender Is btDesWIN4 Then
                Dim bmp As New Bitmap(IconHer.Images(79))
                NewIcon = Icon.FromHandle(bmp.GetHicon)
                elform.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow
                elform.ShowInTaskbar = True
            End If

            ' The window is made 5 px larger than the panel, stores the panel name in its Tag, and
            ' is shown with this form as its owner.
            elform.Width = Quepanel.Width + 5
            elform.Height = Quepanel.Height + 5
            elform.Icon = NewIcon
            Quepanel.Parent = elform
            elform.Tag = Quepanel.Name
            Quepanel.BorderStyle = BorderStyle.None
            Quepanel.Left = 0
            Quepanel.Top = 0
            elform.Show(Me)
            If sender Is btDesWIN3 Then Call DibujarControlVertical(ControlWIN3)
            elform.Refresh()
        Else

            ' Impactar ventana
            Dim elform As frmVenHerr = Quepanel.Parent
            ' The window is hidden and pending messages are processed before the panel is moved
            ' back. OmitirCLOSE is set before Close is called.
            elform.Visible = False

            System.Windows.Forms.Application.DoEvents()
            AcoplarPanel(Quepanel, PanelDock)
            elform.OmitirCLOSE = True
            elform.Close()
            Me.Activate()

        End If

        saigConPLANO.ResumeLayout(True)
        Me.ResumeLayout(True)
        Me.Refresh()
        Me.Enabled = True
        saigConPLANO.Enabled = True
        ' The grid's resize handler is called directly so that tabDatos and ControlWIN3 are laid
        ' out for the panel's new size.
        If sender Is btDesWIN3 Then Call pnGridDat_SizeChanged(Nothing, Nothing)
        Redibujar(True, True, True)
    End Sub
    ''' <summary>
    ''' Each panel is stretched to end 10 px above the bottom of pnGruHer: a panel at Top 40 in a
    ''' 500 px pnGruHer gets height 450. Anchoring is removed while the height is set and then
    ''' restored, so the anchors take the new height as their base. The tabs are redrawn afterwards
    ''' because RedibTABS frames PansCons(1).
    ''' </summary>
    Private Sub pnGruHer_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnGruHer.SizeChanged
        If IsNothing(PansCons) Then Exit Sub
        Dim lng As Integer

        For lng = 0 To UBound(PansCons)
            PansCons(lng).Anchor = AnchorStyles.None
            PansCons(lng).Height = pnGruHer.Height - (PansCons(lng).Top + 10)
            PansCons(lng).Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Right
        Next lng
        Call RedibTABS(ConAct, True)
    End Sub
    ''' <summary>
    ''' tabDatos fills the grid panel, leaving 5 px on the right and bottom, and the vertical
    ''' caption is redrawn at its current size.
    ''' </summary>
    Private Sub pnGridDat_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnGridDat.SizeChanged
        Me.tabDatos.SuspendLayout()

        tabDatos.Width = pnGridDat.Width - (tabDatos.Left + 5)
        tabDatos.Height = pnGridDat.Height - (tabDatos.Top + 5)

        Call DibujarControlVertical(ControlWIN3)
        Me.tabDatos.ResumeLayout()
    End Sub
    Private Sub btRefArbolDat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRefArbolDat.Click
        Call CrearArbolDatos()
    End Sub
    Private Sub twExpDatos_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles twExpDatos.NodeMouseDoubleClick
        btCargarDat_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Loads the file of the selected explorer node according to its extension: CPV goes to
    ''' ActProyectosArbol, GRD and AME become a Grilla, and SHP becomes a Capa. Nodes whose Name
    ''' contains "DIR_" are folders and are refused.
    ''' </summary>
    Private Sub btCargarDat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCargarDat.Click
        Dim elnodo As TreeNode = twExpDatos.SelectedNode
        Dim eliminado As Boolean
        Dim arc As String
        Dim Capa As Capa
        Dim lng As Integer
        Dim Grilla As Grilla

        If IsNothing(elnodo) Then
            EstadoMensaje.Text = My.Resources.ModPrin.PrinEliFilErr
            Exit Sub
        End If

        If InStr(elnodo.Name, "DIR_") <> 0 Then
            EstadoMensaje.Text = My.Resources.ModPrin.PrinAdFilErr
            Exit Sub
        End If

        arc = CStr(elnodo.Tag)
        Call WinOcupada()

        Select Case UCase(NombreEXT(arc))
            Case "CPV"
                eliminado = ActProyectosArbol(arc)
                If eliminado = True Then saigConPLANO.HabilitarRedibujado = True


            Case "GRD", "AME"
                ' The search runs through index Grillas.Count inclusive, so a loop that ends
                ' without a match leaves lng at Grillas.Count + 1, which is the not-loaded test
                ' below. Paths are compared case-insensitively.
                For lng = 0 To Grillas.Count

                    If UCase(Grillas(lng).Archivo) = UCase(arc) Then Exit For
                Next lng
                If lng > Grillas.Count Then
                    'si la grilla no se ha cargado, entonces se carga
                    Grilla = New Grilla(arc)

                    ' An empty Archivo after construction counts as a failed load; Exit Select
                    ' still continues to the common refresh steps below.
                    If Grilla.Archivo = "" Then
                        MsgBox(FormatStr(My.Resources.ModPrin.PrinAdiFilErr1 & arc & My.Resources.ModPrin.PrinAdiFilErr2, 50), MsgBoxStyle.Critical)
                        Exit Select
                    End If

                    ' The existing grids are hidden before the new one is added, leaving it as the
                    ' only visible grid.
                    For lng = 0 To Grillas.Count
                        Grillas(lng).Visible = SiNO.NO
                    Next lng
                    Grillas.Add(Grilla)
                    Grilla.Paleta.Expandir_Rango = TipoPaleta.Expandir_Lineal
                    Grilla.Recalcular()

                    Call WinOcupada()
                    Call Proyecto_Abierto()
                Else
                    EstadoMensaje.Text = My.Resources.ModPrin.PrinAdiFilErr3
                End If

            Case "SHP"
                For lng = 0 To Capas.Count
                    If Not IsNothing(Capas(lng).ShapeAsoc) Then
                        If UCase(Capas(lng).ShapeAsoc.Archivo) = UCase(arc) Then Exit For
                    End If
                Next lng
                ' Same not-found test as for grids. An already loaded shape leaves early, after
                ' WinLibre, and skips the refresh steps.
                If lng > Capas.Count Then
                    'si el shape no se ha cargado, entonces se carga
                    EstadoMensaje.Text = My.Resources.ModPrin.PrinAdiShape
                    Capa = New Capa(arc)
                    Capas.Add(Capa)
                    Call WinOcupada()
                    Call Proyecto_Abierto()
                Else
                    EstadoMensaje.Text = My.Resources.ModPrin.PrinAdiFilCan
                    Call WinLibre()
                    Exit Sub
                End If

            Case Else
                EstadoMensaje.Text = My.Resources.ModPrin.PrinAdiFilCan2
        End Select


        ' These steps run for every extension: the trees, map and aerial view are refreshed and
        ' all consultation panels are enabled. A project is regenerated, while any other file
        ' switches the map tool to PAN.
        Me.Enabled = True
        saigConPLANO.HabilitarRedibujado = True
        Me.Activate()
        Call CrearArbolProyACT()
        Call Actual_PLANO()
        Call CrearArbolCapas()

        If Capas.Count >= 0 Or Grillas.Count >= 0 Then
            For lng = 0 To UBound(PansCons)
                PansCons(lng).Enabled = True
            Next lng
        End If
        Me.pbProgreso.Visible = False
        saigConPLANO.Enabled = True
        VistaAerea.RedibujarAerea()
        Call WinLibre()

        If UCase(NombreEXT(arc)) = "CPV" Then
            saigConPLANO.Regenerar()
        Else
            saigConPLANO.Herramienta = SAIG.SAIGView.Comandos.PAN
        End If
    End Sub

    ''' <summary>
    ''' Removes a folder from the registered list kept in settings. A folder node carries its number
    ''' after the four-character "DIR_" prefix; for a file node the number is found by matching the
    ''' file's folder against the stored entries.
    ''' </summary>
    Private Sub btElimCarp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btElimCarp.Click
        Dim res, lng, dirtag, cuentadir, indice As Integer
        Dim elnodo As TreeNode = twExpDatos.SelectedNode
        Dim listaubis() As String

        If IsNothing(elnodo) Then
            EstadoMensaje.Text = My.Resources.ModPrin.PrinEliDirErr
            Exit Sub
        End If
        If InStr(elnodo.Name, "DIR_") > 0 Then
            res = MsgBox(My.Resources.ModPrin.PrinEliDirConf & vbNewLine & elnodo.Tag, MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
        Else
            res = MsgBox(My.Resources.ModPrin.PrinEliDirConf & vbNewLine & NombreDIR(elnodo.Tag), MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
        End If

        If res <> vbYes Then Exit Sub

        cuentadir = GetSetting("CAPRASIG", "DIR_LOC", "TOTAL", "0")

        If InStr(elnodo.Name, "DIR_") > 0 Then
            dirtag = CInt(Mid(elnodo.Name, 5))
        Else
            For lng = 0 To cuentadir - 1
                If UCase(GetSetting("CAPRASIG", "DIR_LOC", "UBI" & lng + 1, "")) = UCase(NombreDIR(elnodo.Tag)) Then
                    dirtag = lng + 1
                    Exit For
                End If
            Next lng
        End If


        ' The entries are copied in order, skipping the removed one, and then written back
        ' compacted with the last slot blanked. Example: TOTAL 3 and removing 2 writes UBI1 = old
        ' UBI1, UBI2 = old UBI3, UBI3 = "" and TOTAL 2.
        indice = -1
        For lng = 0 To cuentadir - 1
            If dirtag <> lng + 1 Then
                indice = indice + 1
                ReDim Preserve listaubis(indice)
                listaubis(indice) = GetSetting("CAPRASIG", "DIR_LOC", "UBI" & lng + 1, "")
            End If
        Next lng

        cuentadir = cuentadir - 1
        For lng = 0 To cuentadir
            If lng <= cuentadir - 1 Then
                SaveSetting("CAPRASIG", "DIR_LOC", "UBI" & lng + 1, listaubis(lng))
            Else
                SaveSetting("CAPRASIG", "DIR_LOC", "UBI" & lng + 1, "")
            End If
        Next lng
        SaveSetting("CAPRASIG", "DIR_LOC", "TOTAL", CStr(cuentadir))
        Call CrearArbolDatos()
    End Sub
    ''' <summary>
    ''' Opens Windows Explorer on the selected folder, or on the folder that holds a selected file.
    ''' The Explorer path is built from the machine-level windir variable, and a Shell failure is
    ''' shown in the status bar.
    ''' </summary>
    Private Sub btExpCar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExpCar.Click
        Dim dir As String, elnodo As TreeNode
        Dim dirruta As String

        elnodo = twExpDatos.SelectedNode
        If IsNothing(elnodo) Then
            EstadoMensaje.Text = My.Resources.ModPrin.PrinEliDirErr2
            Exit Sub
        End If
        If InStr(elnodo.Name, "DIR_") > 0 Then
            dirruta = elnodo.Tag
        Else
            dirruta = NombreDIR(elnodo.Tag)
        End If

        dir = Environment.GetEnvironmentVariable("windir", EnvironmentVariableTarget.Machine)
        Try
            Shell(dir & "\explorer.exe """ & dirruta & """", vbNormalFocus)
        Catch ex As Exception
            EstadoMensaje.Text = ex.Message
        End Try
    End Sub

End Class
