' Keeps the folder icons of both tree views in step with their expanded state, and runs the CAPRA
' project actions on the main form. These actions are discarding calculation results, creating a
' new project, saving, checking that a calculation can run, and repainting the calculation tree's
' selection icons. All of them read and change the shared Proyecto object and the layers and grids
' in SAIGView. Discarding must find no output file still loaded as a layer's associated shape
' before it changes anything. It then clears the layer bindings, deletes the result files, saves,
' and rebuilds the trees and plan in that order.
Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports Crisis.GeneralFunctions
Imports Crisis.GeneralClasses
Imports System.Runtime.Serialization
Imports System.Xml.Serialization
Imports DOC = System.Xml
Imports SAIG
Imports FORMS = System.Windows.Forms

Partial Public Class frmPrincipal
    Inherits Form

    ''' <summary>
    ''' Walks the subtree children first, recursing only into nodes with a non-empty Name, so an
    ''' unnamed node hides its whole subtree. Only nodes whose Name starts with "DIR_" change icon:
    ''' Open when expanded, otherwise Close. The defaults 15/16 serve the data tree, and the
    ''' calculation tree passes 30/31.
    ''' </summary>
    Public Sub ExpCar(ByRef Nod As TreeNode, Optional ByRef Close As Int32 = 15, Optional ByRef Open As Int32 = 16)
        Dim i As Int32
        For Each tNod As TreeNode In Nod.Nodes
            If tNod.Name <> "" Then ExpCar(tNod, Close, Open)
        Next
        If Mid(Nod.Name, 1, 4) = "DIR_" Then
            If Nod.IsExpanded Then
                Nod.SelectedImageIndex = Open
                Nod.ImageIndex = Open
            Else
                Nod.SelectedImageIndex = Close
                Nod.ImageIndex = Close
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every expand or collapse of the data tree calls this through the handler below, so all
    ''' folder icons are repainted rather than just the toggled node.
    ''' </summary>
    Public Sub RedibujarArbolDatos()
        For Each tNod As TreeNode In twExpDatos.Nodes
            If tNod.Name <> "" Then ExpCar(tNod)
        Next
    End Sub

    Private Sub twExpDatos_AfterCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles twExpDatos.AfterExpand, twExpDatos.AfterCollapse
        RedibujarArbolDatos()
    End Sub

#Region " Cálculo de proyecto CAPRA "

    Private Sub mnuProyDES_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuProyDES.Click
        btCAPDESP_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Discarding results first lists each output file that any layer still uses as its associated
    ''' shape and stops before changing anything. After confirmation it resets the project, clears
    ''' and reloads each selected infrastructure layer, deletes the result files, and saves.
    ''' </summary>
    Sub btCAPDESP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCAPDESP.Click
        Dim archCALC(), dirCapa, fil As String
        Dim ArchCALCS(6) As String
        Dim rta, i, j As Int32
        Dim SinResultados As String = ""

        ' With no recorded calculation there is nothing to discard, and a read-only project is
        ' never modified.
        If Proyecto.Totalcálculo = 0 Or Proyecto.SoloLectura = True Then Exit Sub

        archCALC = Proyecto.ArchivoSalida(Nothing)

        For i = 0 To archCALC.Length - 1
            For j = 0 To SAIGView.Capas.Count
                ' Names are compared after NombreRAIZ on both sides and UCase, so case differences
                ' still match.
                If SAIGView.Capas(j).ShapeAsoc IsNot Nothing AndAlso UCase(NombreRAIZ(SAIGView.Capas(j).ShapeAsoc.Archivo)) = UCase(NombreRAIZ(archCALC(i))) Then
                    ' The inner Exit For lists each output file at most once, even when several
                    ' layers use it.
                    SinResultados = SinResultados & "* " & NomDirCorto(archCALC(i), 50) & vbNewLine
                    Exit For
                End If
            Next
        Next

        If SinResultados <> "" Then
            MsgBox(FormatStr(My.Resources.ModPrin.ProyPrinTxt34A, 50) & vbNewLine & vbNewLine & SinResultados, MsgBoxStyle.Critical)
            EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt47
            Exit Sub
        End If

        rta = MsgBox(FormatStr(My.Resources.ModPrin.ProyPrinTxt34, 50), MsgBoxStyle.Question + MsgBoxStyle.YesNo)

        If rta <> vbYes Then Exit Sub

        ' Lets pending paint messages run, so the closed message box does not linger during the
        ' long update.
        Application.DoEvents()

        EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt35
        WinOcupada()
        pbProgreso.Visible = True


        ' Zeroing marks the project as not calculated; the Save further down writes this state to
        ' disk.
        Proyecto.Totalcálculo = 0

        'Deshabilitar redibujado del dibujando
        saigConPLANO.HabilitarRedibujado = False

        'Se actualizan los datos asociados a las capas de datos
        For i = 0 To SAIGView.Capas.Count
            ' Progress is scaled over Count + 1 layers: with Count = 3, layer i = 1 gives 100 * 2
            ' / 4 = 50.
            pbProgreso.Value = 100 * (i + 1) / (SAIGView.Capas.Count + 1)

            If (Not IsNothing(SAIGView.Capas(i).ShapeAsoc)) Then
                ' Only layers that are both infrastructure and selected for risk are reset; the
                ' others keep their bindings.
                If (SAIGView.Capas(i).Infraestructura And SAIGView.Capas(i).SelRiesgo) Then

                    SAIGView.Capas(i).AnularColores()
                    dirCapa = NombreDIR(SAIGView.Capas(i).ShapeAsoc.Archivo)

                    ' Anular algunos parámetros de la capa asociada y luego ejecutar la actualización
                    SAIGView.Capas(i).ShapeAsoc.Filtro = ""
                    ' The fill, border, centroid and label bindings are emptied before Recargar
                    ' and LlenarTabla reload the associated shape, so the reloaded layer starts
                    ' with none of them.
                    SAIGView.Capas(i).FondoAsoc = ""
                    SAIGView.Capas(i).BordeAsoc = ""
                    SAIGView.Capas(i).CenXAsoc = ""
                    SAIGView.Capas(i).CenYAsoc = ""
                    SAIGView.Capas(i).TextoAsoc = ""
                    SAIGView.Capas(i).ShapeAsoc.Recargar()
                    SAIGView.Capas(i).ShapeAsoc.LlenarTabla()
                    ' When a grid table is attached, it is rebound to the reloaded dataset and
                    ' table name.
                    If Not IsNothing(SAIGView.Capas(i).TablaAsociada) Then
                        SAIGView.Capas(i).TablaAsociada.DataSource = SAIGView.Capas(i).ShapeAsoc.DBFDataSET
                        SAIGView.Capas(i).TablaAsociada.DataMember = SAIGView.Capas(i).ShapeAsoc.TablaNom
                    End If
                    For j = 0 To ConDatGrid
                        ' Any loaded data grid whose Tag equals this layer index is refreshed
                        ' through btActDat_Click.
                        If DataGrids(j).Tag = i And DataGridsLoad(j) Then btActDat_Click(Nothing, Nothing)
                    Next
                    SAIGView.Capas(i).ActualizarCampos()
                End If
            End If
        Next

        'Redibujar el dibujando
        saigConPLANO.HabilitarRedibujado = True

        For i = 0 To archCALC.Length - 1
            ' Dir with a pattern starts a search and each argument-less Dir() continues it until
            ' it returns "". Every match is deleted from the output's directory, and a failed
            ' delete is ignored so the remaining files are still removed.
            fil = Dir(NombreRAIZ(archCALC(i)) & "*.*")
            While fil <> ""
                Try

                    My.Computer.FileSystem.DeleteFile(NombreDIR(archCALC(i)) & "\" & fil)
                Catch
                End Try
                fil = Dir()
            End While
        Next

        'Borre los archivos de error .err y .PDF si existen
        ArchCALCS(0) = ".pdf"
        ' Seven suffixes, indices 0 to 6, are appended to the project's root name; the loop below
        ' deletes each file that exists and ignores failures.
        ArchCALCS(1) = ".err"
        ArchCALCS(2) = ".log"
        ArchCALCS(3) = "_Humana.res"
        ArchCALCS(4) = "_Total.res"
        ArchCALCS(5) = "_Escenarios.res"
        ArchCALCS(6) = ".cpr"

        For i = 0 To 6
            fil = NombreRAIZ(Proyecto.Archivo) & ArchCALCS(i)
            If My.Computer.FileSystem.FileExists(fil) Then
                Try
                    My.Computer.FileSystem.DeleteFile(fil)
                Catch
                End Try
            End If
        Next i

        'Se marca como no calculado el proyecto
        If Not Proyecto.Save(Proyecto.Archivo) Then
            ' A failed save only reports in the status bar; the trees, plan and map are still
            ' rebuilt.
            EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt36
        End If
        CrearArbolProyACT()
        Actual_PLANO()

        SAIGView.Redibujar(True, True, True)

        ' Releases the busy state set by WinOcupada before the update.
        WinLibre()
    End Sub

    Private Sub mnuProyWIZ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuProyWIZ.Click
        btAsisCAL_Click(sender, e)
    End Sub

    Private Sub mnuProyCAL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuProyCAL.Click
        btAsisCAL_Click(sender, e)
    End Sub

    Private Sub mnuProyCONF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuProyCONF.Click
        btConfProy_Click(sender, e)
    End Sub

    Protected Friend Sub tsbNuevoProy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btNueProy.Click, tsbNuevoProy.Click, mnuNueProy.Click

        'Generar un nuevo proyecto
        Dim nf As frmNewPROY
        Dim suc As String
        Dim rta As Int32

        nf = New frmNewPROY
        ' Cancel from ProyLISTO leaves everything unchanged and the dialog is never shown.
        rta = ProyLISTO()
        If rta = MsgBoxResult.Cancel Then Exit Sub

        WinLibre()
        suc = Security.Principal.WindowsIdentity.GetCurrent().Name
        suc = Mid(suc, InStrRev(suc, "\") + 1)
        nf.tbNomUsur.Text = suc
        nf.cbPais.Text = ""
        nf.tbDescripcion.Text = ""
        nf.btBusDest.Enabled = True
        rta = 1
        suc = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\Proyectos CAPRA\ProyCapra"
        ' Picks the first free number starting at 1: if ProyCapra1.cpv and ProyCapra2.cpv exist,
        ' the proposed name is ProyCapra3.cpv.
        While Dir(suc & CStr(rta) & ".cpv") <> ""
            rta = rta + 1
        End While
        nf.tbNomProy.Text = "ProyCapra" & CStr(rta) & ".cpv"
        nf.sfdSaveFile.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\Proyectos CAPRA"
        nf.sfdSaveFile.FileName = nf.tbNomProy.Text

        rta = nf.ShowDialog(Me)

        ' Only the integer dialog result is used after disposal.
        nf.Dispose()

        ' A cancelled dialog leaves the project as it was. After OK the layer and calculation
        ' trees, the hazard bar and the tables show the new, empty project.
        If rta = DialogResult.OK Then
            CrearArbolCapas()
            CrearArbolProyACT()
            Proyecto_Abierto()
            Actual_PLANO()
        End If
        WinLibre()

    End Sub

    Private Sub btGuardarProy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btGuardarProy.Click, tsbGuarProy.Click, mnuGuarProy.Click
        ' A project with no file yet, or opened read-only, is routed to Save As instead.
        If Proyecto.Archivo = "" Or Proyecto.SoloLectura = True Then
            mnuGuarComo_Click(Nothing, Nothing)
            ' Se sale de la subrutina
            Exit Sub

        End If

        WinOcupada()

        pbProgreso.Value = 0
        pbProgreso.Visible = True
        ' Disabling the form blocks input during the save; it is re-enabled whether or not Save
        ' succeeds.
        Me.Enabled = False

        If Not Proyecto.Save(Proyecto.Archivo) Then
            EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt25
        End If

        Me.Cursor = Cursors.Default
        Me.Enabled = True
        pbProgreso.Visible = False
        WinLibre()
    End Sub

    ''' <summary>
    ''' Gathers every problem into one numbered list instead of stopping at the first. It returns
    ''' False if any is found, and shows the list only when VerErrores is set. Each risk-selected
    ''' grid needs an existing vulnerability file. At least one grid must be selected, and more than
    ''' one only in multi-risk mode. A scenario must be set, and at least one infrastructure layer
    ''' must be selected.
    ''' </summary>
    Public Function ValidarCálculoCAPRA(Optional ByVal VerErrores As Boolean = True) As Boolean
        ValidarCálculoCAPRA = True
        Dim ContErr, EscCont, i As Int32
        Dim Errores As String = ""
        EscCont = 0
        ContErr = 0
        For i = 0 To SAIGView.Grillas.Count
            If SAIGView.Grillas(i).SelRiesgo Then
                ' EscCont counts risk-selected grids, while ContErr numbers the messages "[1",
                ' "[2" and so on.
                EscCont = EscCont + 1
                If SAIGView.Grillas(i).Vulnerabilidad = "" Then
                    ContErr = ContErr + 1
                    Errores = Errores & "[" & ContErr & My.Resources.ModPrin.PrinValCal1 & SAIGView.Grillas(i).Nombre & My.Resources.ModPrin.PrinValCal2 & vbNewLine
                ElseIf Not My.Computer.FileSystem.FileExists(SAIGView.Grillas(i).Vulnerabilidad) Then
                    ContErr = ContErr + 1
                    Errores = Errores & "[" & ContErr & My.Resources.ModPrin.PrinValCal3 & SAIGView.Grillas(i).Nombre & My.Resources.ModPrin.PrinValCal4 & vbNewLine
                End If
            End If
        Next
        If EscCont = 0 Then
            ContErr = ContErr + 1
            Errores = Errores & "[" & ContErr & My.Resources.ModPrin.PrinValCal5 & vbNewLine
        End If
        ' For example, two selected grids with MultiRiesgo set to anything but Multiriesgo add one
        ' error.
        If EscCont > 1 And Proyecto.MultiRiesgo <> ClsProyCAPRA.TipoRiesgo.Multiriesgo Then
            ContErr = ContErr + 1
            Errores = Errores & "[" & ContErr & My.Resources.ModPrin.PrinValCal6 & vbNewLine
        End If
        If Proyecto.MultiRiesgo = ClsProyCAPRA.TipoRiesgo.SinEscenario Then
            ContErr = ContErr + 1
            Errores = Errores & "[" & ContErr & My.Resources.ModPrin.PrinValCal7 & vbNewLine
        End If

        For i = 0 To SAIGView.Capas.Count
            ' The loop stops at the first qualifying layer; if none qualifies, i ends at Count +
            ' 1, which the test below detects.
            If SAIGView.Capas(i).Infraestructura AndAlso SAIGView.Capas(i).SelRiesgo Then Exit For
        Next

        If i > SAIGView.Capas.Count Then
            ContErr = ContErr + 1
            Errores = Errores & "[" & ContErr & My.Resources.ModPrin.PrinValCal8 & vbNewLine
        End If

        If ContErr > 0 Then
            If VerErrores Then
                MsgBox(FormatStr(My.Resources.ModPrin.PrinValCal9 & vbNewLine & Errores, 65), MsgBoxStyle.Critical)
            End If
            ValidarCálculoCAPRA = False
            Exit Function
        End If
        Return True
    End Function

    Public Sub RedibujarArbolProyACT()
        Dim i, j As Int32
        Dim Difnod(1) As Int32
        Dim NombreEscActual As String = ""
        Dim nodo, nodoFin As TreeNode
        Dim DirSelec As Int32
        Dim Val As Int32
        ' A non-empty Tag on tvExpCal skips the whole repaint.
        If tvExpCal.Tag <> "" Then Exit Sub

        For Each tNod As TreeNode In tvExpCal.Nodes
            If tNod.Name <> "" Then ExpCar(tNod, 30, 31)
        Next

        ' In Multiriesgo mode node _0 gets 47 and _1 gets 48; the other modes swap them. The label
        ' of _2 gets a scenario name only in a single-hazard mode.
        Select Case Proyecto.MultiRiesgo
            Case ClsProyCAPRA.TipoRiesgo.Multiriesgo
                Difnod(0) = 47
                Difnod(1) = 48
                NombreEscActual = ""
            Case ClsProyCAPRA.TipoRiesgo.SinEscenario
                Difnod(0) = 48
                Difnod(1) = 47
                NombreEscActual = ""
            Case Else
                Difnod(0) = 48
                Difnod(1) = 47
                For i = 0 To SAIGView.Grillas.Count
                    ' When several grids are selected, the last one's scenario name is used.
                    If SAIGView.Grillas(i).SelRiesgo Then _
                        NombreEscActual = SAIGView.Grillas(i).NomEscenario(Proyecto.MultiRiesgo)
                Next
        End Select
        nodo = BuscaNodoNombre(tvExpCal.Nodes, "DIR_CONFIG")

        nodoFin = BuscaNodoNombre(nodo.Nodes, "MULTI-RIESGO_0")
        If Not IsNothing(nodoFin) Then
            nodoFin.ImageIndex = Difnod(0)
            nodoFin.SelectedImageIndex = Difnod(0)
        End If
        nodoFin = BuscaNodoNombre(nodo.Nodes, "MULTI-RIESGO_1")
        If Not IsNothing(nodoFin) Then
            nodoFin.ImageIndex = Difnod(1)
            nodoFin.SelectedImageIndex = Difnod(1)
        End If
        nodoFin = BuscaNodoNombre(nodo.Nodes, "MULTI-RIESGO_2")
        If Not IsNothing(nodoFin) Then
            nodoFin.Text = My.Resources.ModPrin.PrinCreaProyAct4 & NombreEscActual
        End If
        'Nodos de amenaza
        nodo = BuscaNodoNombre(tvExpCal.Nodes, "DIR_AMENAZA")
        For i = 0 To nodo.Nodes.Count - 1
            ' Each hazard node's Tag holds the index of its grid in SAIGView.Grillas.
            j = CInt(nodo.Nodes(i).Tag)
            ' From -1 upward the icon follows the grid's SelRiesgo. Below -1 the EvenMulti values
            ' for events 0 to NumEven are summed. With NumEven = 2, a sum of 3 gives 47, a sum of
            ' 1 or 2 gives 69, and 0 gives 48.
            If Proyecto.MultiRiesgo >= -1 Then
                If SAIGView.Grillas(j).SelRiesgo Then
                    nodo.Nodes(i).ImageIndex = 47
                    nodo.Nodes(i).SelectedImageIndex = 47
                Else
                    nodo.Nodes(i).ImageIndex = 48
                    nodo.Nodes(i).SelectedImageIndex = 48
                End If
            Else
                Val = 0
                For DirSelec = 0 To Proyecto.NumEven
                    Val = Val + Proyecto.EvenMulti(j, DirSelec)
                Next DirSelec
                If Val = Proyecto.NumEven + 1 Then
                    nodo.Nodes(i).ImageIndex = 47
                    nodo.Nodes(i).SelectedImageIndex = 47
                ElseIf Val > 0 Then
                    nodo.Nodes(i).ImageIndex = 69
                    nodo.Nodes(i).SelectedImageIndex = 69
                Else
                    nodo.Nodes(i).ImageIndex = 48
                    nodo.Nodes(i).SelectedImageIndex = 48
                End If
            End If
        Next
        'Nodos de infraestructura
        nodo = BuscaNodoNombre(tvExpCal.Nodes, "DIR_INFRAESTRUCTURA")
        For i = 0 To nodo.Nodes.Count - 1
            ' Each infrastructure node's Tag holds the index of its layer in SAIGView.Capas.
            j = CInt(nodo.Nodes(i).Tag)
            If SAIGView.Capas(j).SelRiesgo Then
                nodo.Nodes(i).ImageIndex = 47
                nodo.Nodes(i).SelectedImageIndex = 47
            Else
                nodo.Nodes(i).ImageIndex = 48
                nodo.Nodes(i).SelectedImageIndex = 48
            End If
        Next
    End Sub

    Private Sub tvExpCal_BeforeCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvExpCal.BeforeCollapse
        ' Nodes named starting with MULTI-RIESGO or AMENAZA are expanded again; e.Cancel is not
        ' set, and AfterCollapse repeats the expand.
        If Mid(e.Node.Name, 1, 12) = "MULTI-RIESGO" Then
            e.Node.Expand()
        ElseIf Mid(e.Node.Name, 1, 7) = "AMENAZA" Then
            e.Node.Expand()
        End If
    End Sub

    Private Sub tvExpCal_AfterCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvExpCal.AfterCollapse
        If Mid(e.Node.Name, 1, 12) = "MULTI-RIESGO" Then
            e.Node.Expand()
        ElseIf Mid(e.Node.Name, 1, 7) = "AMENAZA" Then
            e.Node.Expand()
        End If

        ' Repaints the icons after every collapse, including ones undone by the re-expand above.
        RedibujarArbolProyACT()
    End Sub

    Private Sub tvExpCal_AfterExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvExpCal.AfterExpand
        RedibujarArbolProyACT()
    End Sub

#End Region


End Class
