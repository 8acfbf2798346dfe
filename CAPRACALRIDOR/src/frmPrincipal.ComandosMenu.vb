' Handles the main form's owner-drawn classic menus and the commands wired to its menu items and
' toolbar buttons. Menus_MeasureItem and Menus_DrawItem share a 25-pixel icon column, the same
' text offsets and the same smaller bold shortcut font, so a change to one needs the same change
' in the other. The command handlers mostly forward to saigConPLANO, Proyecto or modPrincipal, and
' bracket longer work between WinOcupada and WinLibre. CrearListaEjemplos adds "FILE_EJEMPLO_"
' items at run time; Menus_DrawItem recognises them by that name and AbrirEjemplo opens the path
' stored in their Tag. RegistrarCOMs writes a registry flag that SubmnuTutor reads, so
' registration is only offered until it has completed once.
Imports CAPRACALRIDOR.ModPrincipal
Imports TutorCLASS
Imports TutorCLASS.WindowsTools

Partial Public Class frmPrincipal
    Inherits Form

#Region "Form"

#Region "INFO DE DISEÑO PARA ESTE FORMULARIO"
    Public Sub Menus_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs)

        Dim Rec As Drawing.Rectangle
        Dim BGBrush As Drawing.Brush
        Dim GradBrush As Drawing.Drawing2D.LinearGradientBrush
        Dim i As Integer
        Dim s As Integer
        Dim imgMenu As Drawing.Image = Nothing
        Dim mi As MenuItem = sender
        ' The main menu is searched so the gradient width can follow the size of the submenu that
        ' holds this item; mm is Nothing when the item is not attached to a main menu, and the
        ' default of 25 is then kept.
        Dim mm As Menu = mi.GetMainMenu
        Rec.Width = 25
        If Not IsNothing(mm) Then
            ' Only items exactly one level below the main menu are matched. For a submenu of 5
            ' items the width becomes (5 - 1) * 25 = 100.
            For i = 0 To mm.MenuItems.Count - 1
                For s = 0 To mm.MenuItems(i).MenuItems.Count - 1
                    If mm.MenuItems(i).MenuItems(s) Is mi Then
                        Rec.Width = (mm.MenuItems(i).MenuItems.Count - 1) * 25
                        Exit For
                    End If
                Next
                ' After an inner loop with no match, s equals Count and the test fails, so the
                ' search goes on. After Exit For, s still holds the matched index and the outer
                ' loop stops too. An empty submenu leaves s = 0 against Count - 1 = -1, which also
                ' fails.
                If s <= mm.MenuItems(i).MenuItems.Count - 1 Then Exit For
            Next
        End If
        Rec.X = 0
        Rec.Y = 0
        Rec.Height = 22
        ' A matched submenu with a single item gives (1 - 1) * 25 = 0, which would make an empty
        ' gradient rectangle, so it falls back to 25.
        If Rec.Width = 0 Then Rec.Width = 25

        ' The two-colour gradient is used only when the menu and control system colours are the
        ' same. Otherwise both ends are Control, which gives a flat fill.
        If Drawing.SystemColors.Menu.ToArgb = Drawing.SystemColors.Control.ToArgb Then
            GradBrush = New Drawing.Drawing2D.LinearGradientBrush(Rec, Drawing.SystemColors.Control, Drawing.SystemColors.ControlLightLight, 0.0F)
        Else
            GradBrush = New Drawing.Drawing2D.LinearGradientBrush(Rec, Drawing.SystemColors.Control, Drawing.SystemColors.Control, 0.0F)
        End If
        ' The brush is built on a rectangle at 0,0 that is Rec.Width wide and 22 high, and is then
        ' rotated. Rec is replaced by the item bounds only afterwards, so the fill follows this
        ' fixed pattern and not the item's own size.
        GradBrush.RotateTransform(90)
        Rec = e.Bounds
        e.Graphics.FillRectangle(GradBrush, Rec)
        GradBrush.Dispose()

        ' A caption of "-" marks a separator, which takes the Else branch at the end of this
        ' method.
        If mi.Text <> "-" Then
            ' Each item is matched by reference against the form's menu fields to pick an icon.
            ' Items that match no branch and do not start with a tool prefix end with imgMenu left
            ' as Nothing, so no icon is drawn.
            If mi Is mnuAbrirFile Then
                imgMenu = IconCap.Images(16)
            ElseIf mi Is mnuEXPVisActual Then
                imgMenu = IconHer.Images(3)
            ElseIf mi Is mnuEXPDatActual Then
                imgMenu = IconHer.Images(32)
            ElseIf mi Is mnuEXPPro2zip Then
                imgMenu = IconHer.Images(64)
            ElseIf mi Is mnuConfImp Then
                imgMenu = IconCap.Images(36)
            ElseIf mi Is mnuImpVis Then
                imgMenu = IconHer.Images(5)

            ElseIf mi Is mnuSalir Then
            ElseIf mi Is mnuNueProy Then
                imgMenu = IconHer.Images(43)
            ElseIf mi Is mnuAbrProy Then
                imgMenu = IconHer.Images(42)
            ElseIf mi Is mnuGuarProy Then
                imgMenu = IconHer.Images(52)
            ElseIf mi Is mnuGuarComo Then

            ElseIf mi Is mnuProyDES Then
                imgMenu = IconHer.Images(36)
            ElseIf mi Is mnuProyCAL Then
                imgMenu = IconHer.Images(39)
            ElseIf mi Is mnuProyWIZ Then
                imgMenu = IconHer.Images(68)
            ElseIf mi Is mnuProyCONF Then
                imgMenu = IconHer.Images(55)

                'Editar
            ElseIf mi Is mnuDes Then
                imgMenu = IconHer.Images(6)
            ElseIf mi Is mnuRea Then
                imgMenu = IconHer.Images(7)

                'zoom
            ElseIf mi Is mnuMas Then
                imgMenu = IconHer.Images(10)
            ElseIf mi Is mnuMen Then
                imgMenu = IconHer.Images(11)
            ElseIf mi Is mnuDin Then
                imgMenu = IconHer.Images(12)
            ElseIf mi Is mnuVen Then
                imgMenu = IconHer.Images(13)
            ElseIf mi Is mnuVen Then
                imgMenu = IconHer.Images(14)
            ElseIf mi Is mnuExt Then
                imgMenu = IconHer.Images(14)
            ElseIf mi Is mnuMovVent Then
                imgMenu = IconHer.Images(16)
            ElseIf mi Is mnuCop Then
                imgMenu = IconHer.Images(4)
            ElseIf mi Is mnuCopIma Then
                imgMenu = IconHer.Images(3)
            ElseIf mi Is mnuMagHer Then
                imgMenu = IconHer.Images(26)
            ElseIf mi Is mnuVerGrilla Then
                imgMenu = IconHer.Images(32)
            ElseIf mi Is mnuVerExpDat Then
                imgMenu = IconHer.Images(51)
            ElseIf mi Is mnuContAyuda Then
                imgMenu = IconHer.Images(15)
            ElseIf mi Is mnuTutor Then
                imgMenu = IconHer.Images(80)

                'eventos
            ElseIf mi Is mnuBusACT Then
                imgMenu = IconHer.Images(53)
            ElseIf mi Is mnuBusACT Then
                imgMenu = IconHer.Images(53)
            ElseIf mi Is miAdiAme Or mi Is miAdiApli Or mi Is miAdiVul Or mi Is miAdiRie Then
                imgMenu = IconHer.Images(71)
            ElseIf mi Is miElimTodAme Or mi Is miElimTodApli Or mi Is miElimTodVul Or mi Is miElimTodRie Or mi Is miElimTodHip Then
                imgMenu = IconCap.Images(37)
            ElseIf mi Is miAdiHiper Then
                imgMenu = IconHer.Images(72)

            ElseIf mi Is mnuIdio1 Then
                ' The language items show an icon only while they are checked, which works as a
                ' tick mark.
                If mnuIdio1.Checked Then imgMenu = IconCap.Images(22)

            ElseIf InStr(mi.Name, "FILE_EJEMPLO", CompareMethod.Binary) > 0 Then
                imgMenu = IconCap.Images(47)

            ElseIf mi Is mnuIdio3 Then
                If mnuIdio3.Checked Then imgMenu = IconCap.Images(22)

            ElseIf mi Is mnuVerAsisCalc Then
                imgMenu = IconHer.Images(79)

            Else
                '********************
                'BUSCAR LAS HERRAMIENTAS
                Dim PrefijosHerr() As String = New String() {"HERR_CALC", "HERR_AMEN", "HYPERLINK"}
                ' Items whose name starts with one of these prefixes take their icon from
                ' ilApliExtra, looked up by the item name used as the image key.
                For i = 0 To UBound(PrefijosHerr)
                    If InStr(sender.name, PrefijosHerr(i)) = 1 Then
                        imgMenu = ilApliExtra.Images(sender.name)
                        Exit For
                    End If
                Next
                ' When no prefix matched, the loop has run to UBound + 1 = 3, so this test clears
                ' the image.
                If i > UBound(PrefijosHerr) Then imgMenu = Nothing
            End If

            ' The icon is drawn only for enabled items, 2 pixels in from the left and centred
            ' vertically within the item's bounds.
            If Not IsNothing(imgMenu) AndAlso mi.Enabled Then e.Graphics.DrawImage(imgMenu, e.Bounds.Left + 2, CInt(e.Bounds.Top + (e.Bounds.Height - imgMenu.Height) / 2))

            '*****************
            Rec = e.Bounds
            ' The text area starts 22 pixels in, so the highlight does not cover the icon column.
            Rec.X = Rec.X + 22
            Rec.Width = Rec.Width - 22
            If ((e.State And DrawItemState.Selected) <> 0) And mi.Enabled Then
                BGBrush = New Drawing.Drawing2D.LinearGradientBrush(Rec, Drawing.SystemColors.Highlight, Drawing.SystemColors.Menu, 0.0F)
            Else
                BGBrush = Drawing.SystemBrushes.Menu
            End If

            e.Graphics.FillRectangle(BGBrush, Rec)
            ' SystemBrushes.Menu is a shared system brush and must not be disposed; only the
            ' gradient brush created for a selected item is released here.
            If BGBrush IsNot Drawing.SystemBrushes.Menu Then BGBrush.Dispose()

            Dim mySf As New StringFormat

            ' With HotkeyPrefix.Show, an "&" in the caption underlines the next letter instead of
            ' being printed.
            mySf.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show

            If mi.Enabled Then
                BGBrush = New SolidBrush(e.ForeColor)
            Else
                BGBrush = New SolidBrush(Drawing.SystemColors.ControlDark)
            End If

            Dim myFont As Drawing.Font = Font
            ' A new font is made from the form font's name and size so that it can be disposed at
            ' the end without disposing the form's own Font.
            myFont = New Drawing.Font(myFont.Name, myFont.Size)

            Dim myString As String = mi.Text
            Dim mySize As SizeF
            mySize = e.Graphics.MeasureString(myString, myFont)
            ' The caption starts at left + 25, just past the icon column, and is centred on the
            ' measured text height.
            e.Graphics.DrawString(myString, myFont, BGBrush, e.Bounds.Left + 25, CInt(e.Bounds.Top + (e.Bounds.Height - mySize.Height) / 2), mySf)
            If mi.Shortcut <> Shortcut.None And mi.ShowShortcut Then
                Dim myFontReg As Drawing.Font = myFont
                ' The shortcut text uses a font 1 point smaller and bold, the same font
                ' Menus_MeasureItem measures, so that the width it reserves matches what is drawn
                ' here.
                myFont = New Drawing.Font(myFontReg.Name, myFontReg.Size - 1, FontStyle.Bold)
                myFontReg.Dispose()
                Dim myTecla As Keys = mi.Shortcut
                ' The Keys type converter turns the shortcut value into readable text, for example
                ' Ctrl+Z.
                myString = System.ComponentModel.TypeDescriptor.GetConverter(GetType(Keys)).ConvertToString(myTecla)
                mySize = e.Graphics.MeasureString(myString, myFont)
                ' The shortcut is right-aligned so that it ends 25 pixels before the right edge of
                ' the text area.
                e.Graphics.DrawString(myString, myFont, BGBrush, Rec.Right - mySize.Width - 25, CInt(e.Bounds.Top + (e.Bounds.Height - mySize.Height) / 2), mySf)
            End If
            myFont.Dispose()
            BGBrush.Dispose()
            mySf.Dispose()
        Else
            ' For a separator, Rec still holds the item bounds set at the gradient step, moved 22
            ' pixels right so the line starts after the icon column.
            Rec.X = Rec.X + 22
            BGBrush = Drawing.SystemBrushes.Menu
            e.Graphics.FillRectangle(BGBrush, Rec)
            Using sepPen As New Drawing.Pen(Drawing.SystemColors.ControlDarkDark)
                ' The line is drawn one pixel below the top of the 3-pixel-high separator that
                ' Menus_MeasureItem reserves.
                e.Graphics.DrawLine(sepPen, Rec.X, Rec.Y + 1, Rec.Width + Rec.X, Rec.Y + 1)
            End Using
        End If

    End Sub


    ''' <summary>
    ''' Sets the size of each owner-drawn item before Menus_DrawItem paints it: text items are 25
    ''' high, separators 3 high and 120 wide.
    ''' </summary>
    Public Sub Menus_MeasureItem(ByVal sender As Object, ByVal e As MeasureItemEventArgs)
        Dim mi As MenuItem = sender
        Dim mySf As New StringFormat
        mySf.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show
        If mi.Text <> "-" Then
            e.ItemHeight = 25
            ' The 50 extra pixels cover the 25-pixel text offset used when drawing plus a right
            ' margin; the 10000 width limit keeps long captions on one line.
            e.ItemWidth = CInt(e.Graphics.MeasureString(sender.text, Me.Font, 10000, mySf).Width) + 50
            If mi.Shortcut <> Shortcut.None And mi.ShowShortcut Then
                Using scFont As New Drawing.Font(Me.Font.Name, Me.Font.Size - 1, FontStyle.Bold)
                    e.ItemWidth += CInt(e.Graphics.MeasureString(System.ComponentModel.TypeDescriptor.GetConverter(GetType(Keys)).ConvertToString(mi.Shortcut), scFont).Width)
                End Using
            End If
        Else
            e.ItemHeight = 3
            e.ItemWidth = 120
        End If
    End Sub

#End Region


    'Entradas en el menú de ayuda principal
    Private Sub mnuSalir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSalir.Click
        Me.Close()
    End Sub

    Private Sub mnuContAyuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbAyuda.Click, mnuContAyuda.Click
        ' The toolbar help button and the menu item share this handler and open topic "32" of the
        ' help file named by hpAyuda.
        Help.ShowHelp(Me, hpAyuda.HelpNamespace, HelpNavigator.TopicId, "32")
    End Sub

    ''' <summary>
    ''' Registers the COM components on first use, resizes the form to the left part of the working
    ''' area, opens the tutorial help file and moves the first visible help or tutor window into the
    ''' strip on the right.
    ''' </summary>
    Private Sub SubmnuTutor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTutor.Click

        'registrar los archivos si es necesario
        If GetSetting("CAPRASIG", "TUTOR", "REGISTRADO", CStr(0)) = 0 Then
            ' GetSetting returns the default 0 until RegistrarCOMs has saved 1. If the user
            ' declines registration, the tutor is not opened.
            If RegistrarCOMs() = False Then Exit Sub
        End If

        '##########################################################
        ' Pantalla completa de la aplicación
        Me.WindowState = FormWindowState.Normal
        Me.Top = 0
        Me.Left = 0

        Dim MiHeight As Integer
        Dim MiWidth As Integer

        MiHeight = My.Computer.Screen.WorkingArea.Height
        Me.Height = MiHeight

        ' A quarter of the working width is kept for the tutor window, with at least 380 pixels.
        ' On a 1920-pixel screen that is 480, so the form becomes 1440 wide; on 1280 pixels the
        ' quarter is 320, so 380 is used and the form becomes 900 wide.
        MiWidth = My.Computer.Screen.WorkingArea.Width / 4
        If MiWidth < 380 Then MiWidth = 380
        Me.Width = My.Computer.Screen.WorkingArea.Width - MiWidth

        ' Chequear tutores y Asistentes

        ' DETERMINAR SI HAY TUTOR
        '------------------------
        Dim TutoresWin As WindowsTools

        ' Mostrar la ventana de ayuda
        Dim Arch As String = NombreDIR(Application.ExecutablePath) & "\" & "Tutor CAPRA-Vulner.chm"
        Help.ShowHelp(Me, Arch, HelpNavigator.TopicId, "Listatutoriales")

        TutoresWin = New WindowsTools

        ' ActualWIN is called before InfoWindows is read so that the help window just opened can
        ' be found in the list.
        TutoresWin.ActualWIN()

        ' Revisar si hay un tutor abierto
        For i As Integer = 0 To TutoresWin.InfoWindows.Length - 1
            If TutoresWin.InfoWindows(i).Visible Then

                ' Captions are upper-cased on both sides, so the match ignores case and finds
                ' either text anywhere in the caption.
                If _
                    (InStr(UCase(TutoresWin.InfoWindows(i).captionWin), UCase("HTML Help")) > 0) Or _
                    (InStr(UCase(TutoresWin.InfoWindows(i).captionWin), UCase("CAPRA-GIS Tutor")) > 0) Then

                    ' The window is placed at x = Me.Width, and takes the rest of the working
                    ' width and the form's full height.
                    TutoresWin.MoverVentana(TutoresWin.InfoWindows(i).HwndWin, New Drawing.Rectangle(New Drawing.Point(Me.Width, 0), New Drawing.Size(My.Computer.Screen.WorkingArea.Width - Me.Width, Me.Height)))
                    Exit For

                End If


            End If
        Next

    End Sub

    Private Sub mnuRegistrarCOMs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRegistrarCOMs.Click
        RegistrarCOMs()
    End Sub

    ''' <summary>
    ''' Registra los COM de .NET de la aplicación para que se puedan usar com tutores y asistentes
    ''' </summary>
    ''' <returns>Retorna un valor que indica si el proceso de tuvo éxito</returns>
    Private Function RegistrarCOMs() As Boolean
        Dim FILE_NAME As String
        Me.Cursor = Cursors.WaitCursor
        EstadoMensaje.Text = "Registrando aplicaciones tutorial.."

        ' Antes de registrar preguntar si es que está seguro
        If Environment.OSVersion.Version.Major >= 6 Then
            ' On Windows versions whose major number is 6 or above, the user must confirm before
            ' RegAsm asks for administrator rights. A No answer resets the cursor and status and
            ' returns False.
            If MsgBox(SAIG.modManFiles.FormatStr("Para poder usar los tutoriales del sistema es necesario registrar los componentes en el sistema." & vbCrLf & "Debe autorizar la ejecución como administrador del componente RegAsm.exe." & vbCrLf & "¿Desea continuar?", 50), MsgBoxStyle.YesNo Or MsgBoxStyle.Information) <> MsgBoxResult.Yes Then
                EstadoMensaje.Text = "Proceso cancelado.."
                Me.Cursor = Cursors.Default
                Return False
            End If
        End If

        Dim RegCOM As New COMTools(Me)

        ' The application executable and TutorCLASS.dll from the same folder are registered with
        ' the same arguments.
        RegCOM.RegisterEXE_NET(Application.ExecutablePath, "4.", False, False)

        ' Registra la dll de COM TutorCLASS
        FILE_NAME = SAIG.modManFiles.NombreDIR(Application.ExecutablePath) & "\TutorCLASS.dll"
        RegCOM.RegisterEXE_NET(FILE_NAME, "4.", False, False)

        RegCOM.Dispose()
        EstadoMensaje.Text = "Registro finalizado.."
        ' The flag is saved only after both register calls have returned, and it is what later
        ' lets SubmnuTutor skip this function.
        SaveSetting("CAPRASIG", "TUTOR", "REGISTRADO", CStr(1))
        Me.Cursor = Cursors.Default
        Return True
    End Function

#Region "Menús de edición y zoom"
    Private Sub mnuDes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbDeshacer.Click, mnuDes.Click
        ' The toolbar button and the menu item share this handler; undo and redo are carried out
        ' entirely by saigConPLANO.
        saigConPLANO.Deshacer()
    End Sub

    Private Sub mnuRea_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbsRehacer.Click, mnuRea.Click
        saigConPLANO.ReaHacer()
    End Sub


    Private Sub mnuMovVent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbMovWIN.Click, mnuMovVent.Click
        tsbZoomDina.Checked = False
        tsbZoomWIN.Checked = False
        ' Clicking the active tool again turns it off (NO_ASIGNADA). The other two toolbar toggles
        ' are always cleared, so at most one of pan, dynamic zoom and window zoom appears checked.
        If saigConPLANO.Herramienta = SAIG.SAIGView.Comandos.PanEncuadre Then
            saigConPLANO.Herramienta = SAIG.SAIGView.Comandos.NO_ASIGNADA
            tsbMovWIN.Checked = False
        Else
            saigConPLANO.Herramienta = SAIG.SAIGView.Comandos.PanEncuadre
            tsbMovWIN.Checked = True
        End If
        modPrincipal.WinLibre()
    End Sub

    Private Sub mnuDin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbZoomDina.Click, mnuDin.Click
        tsbZoomWIN.Checked = False
        tsbMovWIN.Checked = False
        If saigConPLANO.Herramienta = SAIG.SAIGView.Comandos.ZoomAnimado Then
            saigConPLANO.Herramienta = SAIG.SAIGView.Comandos.NO_ASIGNADA
            tsbZoomDina.Checked = False
        Else
            saigConPLANO.Herramienta = SAIG.SAIGView.Comandos.ZoomAnimado
            tsbZoomDina.Checked = True
        End If
        modPrincipal.WinLibre()
    End Sub

    Private Sub mnuVen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbZoomWIN.Click, mnuVen.Click
        tsbZoomDina.Checked = False
        tsbMovWIN.Checked = False
        If saigConPLANO.Herramienta = SAIG.SAIGView.Comandos.ZoomVentana Then
            saigConPLANO.Herramienta = SAIG.SAIGView.Comandos.NO_ASIGNADA
            tsbZoomWIN.Checked = False
        Else
            saigConPLANO.Herramienta = SAIG.SAIGView.Comandos.ZoomVentana
            tsbZoomWIN.Checked = True
        End If
        modPrincipal.WinLibre()
    End Sub

    Private Sub mnuMas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbZoomMAS.Click, mnuMas.Click
        modPrincipal.WinOcupada()

        ' Zoom in, zoom out and full extent are applied as one-off commands through Herramienta,
        ' with no toggle state kept on the toolbar.
        saigConPLANO.Herramienta = SAIG.SAIGView.Comandos.ZoomMas

        modPrincipal.WinLibre()
    End Sub

    Private Sub mnuMen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbZoomMENOS.Click, mnuMen.Click
        modPrincipal.WinOcupada()
        saigConPLANO.Herramienta = SAIG.SAIGView.Comandos.ZoomMenos
        modPrincipal.WinLibre()
    End Sub

    Private Sub mnuExt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbZoomEXT.Click, mnuExt.Click
        modPrincipal.WinOcupada()

        saigConPLANO.Herramienta = SAIG.SAIGView.Comandos.ZoomTotal

        modPrincipal.WinLibre()
    End Sub


#End Region


    Private Sub mnuCopIma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbsCopiarImag.Click, mnuCopIma.Click
        ' Both the image copy and the export use saigConPLANO.Imagen(True, True) to render the
        ' current view.
        Clipboard.SetImage(saigConPLANO.Imagen(True, True))
        EstadoMensaje.Text = My.Resources.ModPrin.PrinCopPor
    End Sub

#Region "Cambiar Idioma"
    Private Sub mnuIdio1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuIdio1.Click, mnuIdio2.Click, mnuIdio3.Click

        ' All three items are cleared first. mnuIdio1 selects es-CO; any other sender, mnuIdio2
        ' included, selects en-US and checks mnuIdio3.
        mnuIdio1.Checked = False
        mnuIdio2.Checked = False
        mnuIdio3.Checked = False
        'Para guardar la configuración del idioma
        Dim Idioma As String
        If sender Is mnuIdio1 Then
            Idioma = "es-CO"
            mnuIdio1.Checked = True
        Else
            Idioma = "en-US"
            mnuIdio3.Checked = True
        End If

        ' The current culture is captured before the change, so it can be restored once the
        ' message has been shown.
        Dim Lengj As String = System.Globalization.CultureInfo.CurrentCulture.IetfLanguageTag
        'Cambia el idioma
        SaveSetting("CAPRASIG", "CONFIGURACION", "LENGUAJE", Idioma)
        ' The culture is switched only for a moment, so that MsgIdioma is read in the newly chosen
        ' language. The session then goes back to Lengj, and only the saved LENGUAJE setting keeps
        ' the new choice.
        My.Application.ChangeCulture(Idioma)
        My.Application.ChangeUICulture(Idioma)
        Application.DoEvents()
        MsgBox(SAIG.modManFiles.FormatStr(My.Resources.ModPrin.MsgIdioma, 50), MsgBoxStyle.Exclamation)
        Application.DoEvents()
        My.Application.ChangeCulture(Lengj)
        My.Application.ChangeUICulture(Lengj)
        Application.DoEvents()
    End Sub
#End Region

#End Region

    ''' <summary>
    ''' Fills mnuProyEjem once with one item for each subfolder of "Ejemplos" that holds a .cpv file
    ''' named after that folder, for example Ejemplos\Zona1\Zona1.cpv.
    ''' </summary>
    Public Sub CrearListaEjemplos()
        Dim RutaProyectosEjemplo As String
        Dim Carpetas As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
        Dim menuacargar As String

        RutaProyectosEjemplo = NombreDIR(Application.ExecutablePath) & "\Ejemplos"

        'Ver si ya cargó la lista
        If mnuProyEjem.MenuItems.Count <> 0 Then
            Exit Sub
        End If
        'Ver si existe la carpeta de ejemplos
        If Not My.Computer.FileSystem.DirectoryExists(RutaProyectosEjemplo) Then
            Exit Sub
        End If
        Carpetas = My.Computer.FileSystem.GetDirectories(RutaProyectosEjemplo)
        For i As Integer = 0 To Carpetas.Count - 1
            menuacargar = Carpetas.Item(i) & "\" & SAIG.modManFiles.NombreFILE(Carpetas.Item(i)) & ".cpv"
            If My.Computer.FileSystem.FileExists(menuacargar) Then
                Dim Newmenu As MenuItem = mnuProyEjem.MenuItems.Add(SAIG.modManFiles.NombreFILE(Carpetas.Item(i)))
                ' The index counts every folder, including skipped ones, so the numbers can have
                ' gaps. Only the "FILE_EJEMPLO" part matters, to Menus_DrawItem.
                Newmenu.Name = "FILE_EJEMPLO_" & CStr(i)
                ' The full .cpv path is kept in Tag so that AbrirEjemplo can open it without
                ' building the path again.
                Newmenu.Tag = menuacargar
                AddHandler Newmenu.Click, AddressOf AbrirEjemplo
            End If
        Next

    End Sub

    Private Sub AbrirEjemplo(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim menuacargar As String
        menuacargar = sender.tag
        ' The file is checked again at click time, since it may have been removed after the menu
        ' was built.
        If Not My.Computer.FileSystem.FileExists(menuacargar) Then
            EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt41
            Exit Sub
        End If
        AbrirPROYECTO(menuacargar, True)

    End Sub

    Private Sub mnuEXPAme_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEXPAme.Click

        Dim NumErr As Integer = 0
        Dim MsgErr As String = ""
        CrearArbolProyACT()

        ' Each problem adds a numbered line to MsgErr. Since the two checks exclude each other, at
        ' most one error is reported before the dialog is aborted.
        If Proyecto.Archivo = "" Then
            NumErr = NumErr + 1
            MsgErr = MsgErr & vbCrLf & "[" & CStr(NumErr) & My.Resources.ModPrin.ProyPrinTxt56
        ElseIf Not My.Computer.FileSystem.FileExists(Proyecto.Archivo) Then
            NumErr = NumErr + 1
            MsgErr = MsgErr & vbCrLf & "[" & CStr(NumErr) & My.Resources.ModPrin.ProyPrinTxt57
        End If

        If NumErr > 0 Then
            MsgBox(SAIG.modManFiles.FormatStr(My.Resources.ModPrin.ProyPrinTxt58 & vbCrLf & MsgErr, 65), MsgBoxStyle.Critical)
            Exit Sub
        End If

        Dim FrmAsistente As New frmConfCAL()

        ' ContHOJA is set before ShowDialog so that frmConfCAL opens on sheet 4.
        FrmAsistente.ContHOJA = 4

        FrmAsistente.ShowDialog(Me)

        modPrincipal.WinLibre()

    End Sub

#Region "Exportar elementos"
    '*****************************************************************
    'Nombre: mnuEXPVisActual_Click
    'Descripcion: Exporta la vista actual del SAIG
    'Parámetros: Los de evento
    'Variables definidas globales usadas: saigConPLANO
    '*****************************************************************
    Private Sub mnuEXPVisActual_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEXPVisActual.Click
        sfdSaveFile.FileName = ""
        sfdSaveFile.ValidateNames = True
        sfdSaveFile.CheckFileExists = False
        sfdSaveFile.CheckPathExists = True
        'Abre el diálogo que pide el archivo
        sfdSaveFile.Title = My.Resources.ModPrin.ProyPrinTxt1
        sfdSaveFile.Filter = My.Resources.ModPrin.ProyPrinTxt2 'Filtros de extensión

        sfdSaveFile.OverwritePrompt = True
        If sfdSaveFile.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        Dim ext As String
        Dim Tipo As System.Drawing.Imaging.ImageFormat
        ' The format is chosen from the file extension. Anything other than GIF, JPG, BMP or TIF,
        ' including "JPEG", "TIFF" or "PNG", is saved as BMP data under the chosen name.
        ext = UCase(SAIG.modManFiles.NombreEXT(sfdSaveFile.FileName))
        If ext = "GIF" Then
            Tipo = System.Drawing.Imaging.ImageFormat.Gif
        ElseIf ext = "JPG" Then
            Tipo = System.Drawing.Imaging.ImageFormat.Jpeg
        ElseIf ext = "BMP" Then
            Tipo = System.Drawing.Imaging.ImageFormat.Bmp
        ElseIf ext = "TIF" Then
            Tipo = System.Drawing.Imaging.ImageFormat.Tiff
        Else
            Tipo = System.Drawing.Imaging.ImageFormat.Bmp
        End If

        saigConPLANO.Imagen(True, True).Save(sfdSaveFile.FileName, Tipo)
        EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt3

    End Sub


#End Region

    Private Sub mnuGuarComo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGuarComo.Click
        sfdSaveFile.FileName = ""
        sfdSaveFile.ValidateNames = True
        sfdSaveFile.CheckFileExists = False
        sfdSaveFile.CheckPathExists = True
        'Abre el diálogo que pide el archivo
        sfdSaveFile.Title = My.Resources.ModPrin.ProyPrinTxt4
        sfdSaveFile.Filter = My.Resources.ModPrin.ProyPrinTxt5 'Filtros de extensión

        '*****************************************************************************************
        'Determinar si la ruta es la de la aplicación
        'Si es así hay que poner uno que tenga la ruta con la secuencia
        Dim EnCarpetaApp As Boolean = UCase(sfdSaveFile.InitialDirectory) = UCase(SAIG.modManFiles.NombreDIR(Application.ExecutablePath))
        EnCarpetaApp = EnCarpetaApp Or sfdSaveFile.InitialDirectory = ""
        Dim NumProy As Integer
        If EnCarpetaApp Then
            'Buscar una ruta que sea posible
            NumProy = 1
            Dim rutap As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\Proyectos CAPRA\ProyCapra"
            ' Dir returns an empty string when no file matches, so the loop stops at the first
            ' free number: with ProyCapra1.cpv and ProyCapra2.cpv present, ProyCapra3.cpv is
            ' proposed.
            While Dir(rutap & CStr(NumProy) & ".cpv") <> ""
                NumProy += 1
            End While
            sfdSaveFile.FileName = "ProyCapra" & CStr(NumProy) & ".cpv"
            sfdSaveFile.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\Proyectos CAPRA"
        End If
        '*****************************************************************************************
        NumProy = sfdSaveFile.ShowDialog()
        Dim Archivo As String
        Dim NombreProy As String
        Archivo = sfdSaveFile.FileName
        If NumProy <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        modPrincipal.WinOcupada()
        pbProgreso.Value = 0
        pbProgreso.Visible = True
        ' The form stays disabled while Proyecto.Save runs and is enabled again whether the save
        ' succeeded or failed.
        Me.Enabled = False

        If Not Proyecto.Save(Archivo) Then
            EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt6
        Else
            ' The title is taken from Proyecto.Archivo, which is read here after the save, rather
            ' than from the chosen path.
            NombreProy = SAIG.modManFiles.NombreFILE(Proyecto.Archivo)
            Me.Text = "CAPRA-GIS [ " & NombreProy & " ]"
        End If

        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Enabled = True
        pbProgreso.Visible = False
        modPrincipal.WinLibre()

    End Sub


#Region "Abrir Proyectos"

    Private Sub mnuAbrProy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAbrProy.Click
        ' Opening a project is handed to the load button's handler, with btAbrirProy as the
        ' sender.
        Me.btLoadCap_Click(btAbrirProy, Nothing)
    End Sub
#End Region

#Region "Evento de presentación con el Splash"
    Private Sub ppd_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ppd.Closing
        ' The field is cleared after disposal, so later code can test ppd for Nothing instead of
        ' touching a disposed form.
        ppd.Dispose()
        ppd = Nothing
    End Sub

#End Region

End Class
