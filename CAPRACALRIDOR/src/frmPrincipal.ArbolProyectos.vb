' Builds and drives two tree views on the main form: a data explorer for folders whose paths are
' stored with GetSetting/SaveSetting under "CAPRASIG\DIR_LOC", and a project explorer for project
' files stored under "CAPRASIG\PROYECTOS" and grouped by country. Stored project entries are
' numbered PROY1, PROY2 and so on, and the first empty key ends the list, so removing an entry
' means shifting every later entry down by one. CrearArbolProyectos fills the shared Proyectos
' array, and a project node named PROY_n maps to Proyectos(n - 1). Selecting a node sets PROY_SEL,
' which the load, delete and keyboard handlers then read. Both trees are rebuilt from scratch
' after every change.
Imports Microsoft.VisualBasic.FileIO.FileSystem

Imports System.Runtime.InteropServices
Imports WELTEZO_Aplicaciones.clsEfectoSitio
Imports OpenFile

Imports TutorCLASS
Imports SAIG
Imports WELTEZO.Capra.Clases
Imports WELTEZO.Capra.Tablas
Imports WELTEZO.Hazard.Clases
Imports WELTEZO.MiniGraph.Clases
Imports WELTEZO.LossFunctions.Clases

Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=


#Region "Explorando la cuenca"
    '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=
    Sub CrearArbolDatos()
        ' Adds one root node per stored folder. Under each folder that exists it adds one group
        ' node per extension that has at least one matching file, with the files beneath it, and
        ' then hands the tree to RedibujarArbolDatos.
        Dim DirBAS() As String

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim nser As String

        ' FilPattern and DirBAS are parallel arrays indexed by j, and the Select Case below uses
        ' the same j to pick the icon. For example, j = 1 puts "*.shp" files under a "Shapes"
        ' group with image 20.
        Dim FilPattern() As String = {"ame", "shp", "grd"}
        ReDim DirBAS(2)


        DirBAS(0) = My.Resources.ModPrin.PrinDirArb1
        DirBAS(1) = "Shapes"
        DirBAS(2) = My.Resources.ModPrin.PrinDirArb2

        twExpDatos.Nodes.Clear()        'Vacie los nodos
        ' The selection is dropped with the nodes, so no removed folder stays selected.
        twExpDatos.SelectedNode = Nothing

        ' TOTAL defaults to "0", so when no folder has been stored the loop runs zero times and
        ' the tree stays empty.
        Dim totdir As Integer = GetSetting("CAPRASIG", "DIR_LOC", "TOTAL", "0")
        Dim TN As TreeNode
        Dim tempt As String

        Dim TN2 As TreeNode
        Dim TN3 As TreeNode

        For i = 0 To totdir - 1
            tempt = GetSetting("CAPRASIG", "DIR_LOC", "UBI" & i + 1, "")

            TN = twExpDatos.Nodes.Add(NomDirCorto(NombreFILE(tempt), 30))
            TN.Tag = tempt
            TN.ToolTipText = tempt
            ' Names use the 1-based stored index, the same number used in the UBI key. The group
            ' nodes below reuse this name.
            TN.Name = "DIR_" & i + 1

            ' A folder that no longer exists still gets a root node, with icons 23/24 and no
            ' children, so its stored entry stays visible.
            If My.Computer.FileSystem.DirectoryExists(tempt) Then
                TN.ImageIndex = 15
                TN.SelectedImageIndex = 16

                For j = 0 To 2

                    ' k counts the matches for the current extension. The group node TN2 is
                    ' created only on the first match, so extensions with no files get no group
                    ' node.
                    k = 0
                    ' Extensions are compared in lower case, since the search pattern matches case here.
                    For Each nser In My.Computer.FileSystem.GetFiles(tempt, FileIO.SearchOption.SearchTopLevelOnly).Where(Function(F) LCase(F).EndsWith("." & FilPattern(j)))

                        If k = 0 Then
                            TN2 = TN.Nodes.Add(DirBAS(j))       '<-- CARGA subdirectorio ARCHIVOS
                            TN2.Tag = tempt                     '... y le pasa la informacion asociada
                            TN2.Name = "DIR_" & i + 1
                            TN2.ImageIndex = 15
                            TN2.SelectedImageIndex = 16
                            TN2.ToolTipText = tempt
                        End If

                        ' The label is the path passed through NombreFILE, NombreRAIZ and
                        ' NomDirCorto with a limit of 20. Tag keeps the full path.
                        TN3 = TN2.Nodes.Add(NomDirCorto(NombreRAIZ(NombreFILE(nser)), 20))
                        TN3.Tag = nser
                        TN3.Name = "FILE"

                        Select Case j
                            Case 0
                                TN3.ImageIndex = 18
                                TN3.SelectedImageIndex = 18
                            Case 1
                                TN3.ImageIndex = 20
                                TN3.SelectedImageIndex = 20
                            Case 2
                                TN3.ImageIndex = 48
                                TN3.SelectedImageIndex = 48
                        End Select

                        k = k + 1
                    Next
                Next
            Else
                TN.ImageIndex = 23
                TN.SelectedImageIndex = 24
            End If

        Next

        RedibujarArbolDatos()
    End Sub
    '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=
    Private Sub btBuscarDat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBuscarDat.Click
        ' Asks for a folder, rejects one that is already stored, appends the new path as UBI(TOTAL
        ' + 1), raises TOTAL and rebuilds the data tree.
        Dim i As Integer
        Dim totdir As Integer

        Dim grunew As String
        '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-
        grunew = ""

        fbdBuscaDirs.Description = My.Resources.ModPrin.PrinDirBusTit
        fbdBuscaDirs.ShowNewFolderButton = True
        ' Cancelling the dialog exits before any stored setting is read or written.
        If fbdBuscaDirs.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

        totdir = GetSetting("CAPRASIG", "DIR_LOC", "TOTAL", "0")

        For i = 0 To totdir - 1
            ' The default here is ":" rather than "", so a missing entry never matches an empty
            ' selected path.
            grunew = GetSetting("CAPRASIG", "DIR_LOC", "UBI" & i + 1, ":")

            ' The comparison ignores case, so "C:\Datos" and "c:\datos" count as the same folder.
            If UCase(grunew) = UCase(fbdBuscaDirs.SelectedPath) Then
                MsgBox(FormatStr(My.Resources.ModPrin.PrinDirExiste, 50), MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        Next

        totdir = totdir + 1
        ' totdir is raised before this check but is saved only when a path was chosen, so an empty
        ' selection leaves the stored count unchanged.
        If fbdBuscaDirs.SelectedPath <> "" Then
            SaveSetting("CAPRASIG", "DIR_LOC", "UBI" & totdir, fbdBuscaDirs.SelectedPath)
            SaveSetting("CAPRASIG", "DIR_LOC", "TOTAL", totdir)
        End If
        CrearArbolDatos()
    End Sub
#End Region


#Region "CAPRA - Proyectos"
    '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=
    Public Sub CrearArbolProyectos()
        ' Reads PROY1, PROY2, … until an empty key, opening each file with one reused
        ' ClsProyCAPRA. Entries that open are copied into DatosProy and Proyectos, and entries
        ' that fail are removed from the stored list. It then collects the distinct countries and
        ' builds one country node per country, with its projects and their detail nodes beneath
        ' it.
        Dim DatosProy(,) As String
        Dim TN As TreeNode
        Dim TNA() As String
        Dim CHD As TreeNode
        Dim grunew As String
        Dim FechaCreacion As Date
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        Dim cnproy As ClsProyCAPRA
        Dim CHDetail As TreeNode
        Dim atxt As String
        Dim totpaises As Integer
        '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=
        k = -1
        totpaises = -1

        '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=

        i = 1

        cnproy = New ClsProyCAPRA(saigConPLANO)
        ' An empty array gives Proyectos.Length = 0 when nothing loads, which the delete and load
        ' handlers test.
        ReDim Proyectos(-1)
        'CONFIGURAR Arbol PROYECTOS
        Do
            grunew = GetSetting("CAPRASIG", "PROYECTOS", "PROY" & i, "")
            If grunew = "" Then Exit Do
            If My.Computer.FileSystem.FileExists(grunew) AndAlso cnproy.Open(grunew, False) Then
                k = k + 1
                ' Only the last dimension can be preserved, so each project is a column. Rows: 0
                ' number, 1 country, 2 file name, 3 description, 4 path, 5 user, 6 creation date,
                ' 7 edit date, 8 Totalcálculo.
                ReDim Preserve DatosProy(8, k), Proyectos(k)

                ' This 1-based number becomes the node name PROY_n, so PROY_3 refers to
                ' Proyectos(2).
                DatosProy(0, k) = k + 1
                ' Projects with no country are grouped under a default label from the resources.
                If cnproy.Pais = "" Then
                    DatosProy(1, k) = My.Resources.ModPrin.PrinProyPais
                Else
                    DatosProy(1, k) = cnproy.Pais
                End If

                atxt = NombreFILE(cnproy.Archivo)
                DatosProy(2, k) = atxt
                DatosProy(3, k) = cnproy.Descrip
                DatosProy(4, k) = cnproy.Archivo
                Proyectos(k) = cnproy.Archivo
                DatosProy(5, k) = cnproy.Usuar
                ' Dates are kept as OLE Automation numbers in the string array and turned back
                ' into dates with Date.FromOADate when the nodes are built.
                DatosProy(6, k) = cnproy.Creacion.ToOADate
                DatosProy(7, k) = cnproy.Edicion.ToOADate
                DatosProy(8, k) = cnproy.Totalcálculo
            Else

                'CORREJORAMA DE HUECOS, OVERWRITE DE POSICION I + 1 --> POSICION I
                j = i
                Do
                    atxt = GetSetting("CAPRASIG", "PROYECTOS", "PROY" & j, "")
                    If atxt = "" Then Exit Do
                    SaveSetting("CAPRASIG", "PROYECTOS", "PROY" & j, GetSetting("CAPRASIG", "PROYECTOS", "PROY" & j + 1, ""))
                    j = j + 1
                Loop Until atxt = ""
                i = i - 1
            End If

            i = i + 1
        Loop Until grunew = ""

        'LLENAR ARBOL DE PAISES
        For i = 0 To k
            ' While totpaises is -1 this loop does not run, so TNA is never read before its first
            ' ReDim. A country that is not found leaves j at totpaises + 1, which is where it is
            ' appended.
            For j = 0 To totpaises
                ' Matching ignores case, so "Peru" and "PERU" form one group that takes the
                ' spelling seen first.
                If UCase(TNA(j)) = UCase(DatosProy(1, i)) Then Exit For
            Next

            If j > totpaises Then
                ReDim Preserve TNA(j)
                TNA(j) = DatosProy(1, i)
                totpaises = j
            End If
        Next

        'LLENAR ARBOL PROYECTOS
        tvExpProy.Nodes.Clear()
        For i = 0 To totpaises
            TN = tvExpProy.Nodes.Add(TNA(i))
            TN.Name = "DIR_PAIS_" & i
            TN.ForeColor = Color.Navy
            TN.NodeFont = New Font(tvExpProy.Font, FontStyle.Bold)

            ' Every country node scans all projects for a case-insensitive country match, so each
            ' project appears under exactly one country.
            For j = 0 To k
                If UCase(TNA(i)) = UCase(DatosProy(1, j)) Then
                    CHD = TN.Nodes.Add(DatosProy(2, j))
                    ' The name and Tag both carry the project number that links the node back to
                    ' Proyectos.
                    CHD.Name = "PROY_" & DatosProy(0, j)
                    CHD.Tag = DatosProy(0, j)
                    CHD.NodeFont = New Font(twExpDatos.Font, FontStyle.Regular)
                    CHD.ToolTipText = DatosProy(3, j)
                    CHD.ImageIndex = 42
                    CHD.SelectedImageIndex = 42

                    'USUARIO
                    CHDetail = CHD.Nodes.Add("USU: " & DatosProy(5, j))
                    ' Detail node names are the project name plus a suffix. tvExpProy_AfterSelect
                    ' strips the suffix to find the owning project.
                    CHDetail.Name = CHD.Name & "_USUR"
                    CHDetail.ImageIndex = 45
                    CHDetail.SelectedImageIndex = 45
                    CHDetail.Tag = DatosProy(0, j)
                    CHDetail.NodeFont = New Font(twExpDatos.Font.FontFamily, twExpDatos.Font.SizeInPoints - 1, FontStyle.Regular)
                    CHDetail.ToolTipText = My.Resources.ModPrin.PrinCreArbUsu

                    'FECHA CREACION
                    CHDetail = CHD.Nodes.Add(UCase(DatosProy(6, j)))
                    CHDetail.Name = CHD.Name & "_FECH_CREA"
                    CHDetail.ImageIndex = 54
                    CHDetail.SelectedImageIndex = 54
                    FechaCreacion = Date.FromOADate(DatosProy(6, j))
                    ' Tag keeps the date alone as dd/MM/yy, which the double-click handler parses
                    ' back with the same pattern. The text is then replaced with a readable form.
                    CHDetail.Tag = Format(FechaCreacion, "dd/MM/yy")
                    CHDetail.Text = "CRE: " & Format(FechaCreacion, "dd/MM/yy hh:mm")
                    CHDetail.NodeFont = New Font(twExpDatos.Font.FontFamily, twExpDatos.Font.SizeInPoints - 1, FontStyle.Regular)
                    CHDetail.ToolTipText = My.Resources.ModPrin.PrinCreArbFec


                    'FECHA EDICION
                    CHDetail = CHD.Nodes.Add(UCase(DatosProy(7, j)))
                    CHDetail.Name = CHD.Name & "_FECH_EDIT"
                    CHDetail.ImageIndex = 54
                    CHDetail.SelectedImageIndex = 54
                    FechaCreacion = Date.FromOADate(DatosProy(7, j))
                    CHDetail.Tag = Format(FechaCreacion, "dd/MM/yy")
                    CHDetail.Text = "EDI : " & Format(FechaCreacion, "dd/MM/yy hh:mm")
                    CHDetail.NodeFont = New Font(twExpDatos.Font.FontFamily, twExpDatos.Font.SizeInPoints - 1, FontStyle.Regular)
                    CHDetail.ToolTipText = My.Resources.ModPrin.PrinCreArbEdi

                    'FECHA PROCESAMIENTO TOTAL
                    CHDetail = CHD.Nodes.Add(UCase(DatosProy(8, j)))
                    CHDetail.Name = CHD.Name & "_CORR"
                    CHDetail.ImageIndex = 44
                    CHDetail.SelectedImageIndex = 44
                    CHDetail.Text = "COR: "
                    ' A zero total shows "-" instead of a time formatted by Timer2Str.
                    If CDbl(DatosProy(8, j)) > 0 Then
                        CHDetail.Text = CHDetail.Text & Timer2Str(UCase(DatosProy(8, j)))
                    Else
                        CHDetail.Text = CHDetail.Text & "-"
                    End If
                    CHDetail.Tag = DatosProy(0, j)
                    CHDetail.NodeFont = New Font(twExpDatos.Font.FontFamily, twExpDatos.Font.SizeInPoints - 1, FontStyle.Regular)
                    CHDetail.ToolTipText = My.Resources.ModPrin.PrinCreArbTot
                End If
            Next
            TN.Expand()
        Next
        ' Sort reorders the nodes by text only. Names are unchanged, so the PROY_n to Proyectos
        ' mapping still holds.
        tvExpProy.Sort()
        RedibujarArbolProyectos()
        ' TN is the last country node added, or Nothing when no project loaded.
        tvExpProy.SelectedNode = TN
    End Sub
    '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=
    Private Sub RedibujarArbolProyectos()
        ' Passes every top-level node that has a name to ExpCar with 30 and 31. This runs after
        ' each rebuild and after each expand or collapse.
        Dim TN As TreeNode

        For Each TN In tvExpProy.Nodes
            If TN.Name <> "" Then
                ExpCar(TN, 30, 31)
            End If
        Next

    End Sub
    '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=
    Private Sub tvExpProy_AfterCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvExpProy.AfterCollapse, tvExpProy.AfterExpand
        RedibujarArbolProyectos()
    End Sub

    '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=
    Private Sub tvExpProy_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvExpProy.AfterSelect
        Dim i As Integer
        Dim TN As TreeNode
        '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=
        'Si es un nodo PADRE
        '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=
        If Mid(e.Node.Name, 1, 4) = "DIR_" Then
            btEliProy.Enabled = False
            btCarProy.Enabled = False
            btConfProy.Enabled = False
            Return
        End If

        '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=
        'Si no es un nodo padre

        'Nunca va a seleccionar atributos del proyecto...
        Dim NomNodoProy As String
        ' Reduces a detail node name to its project name. For "PROY_12_FECH_CREA", InStr from 6
        ' finds "_" at 8, Mid(name, 5, 3) is "_12", and the result is "PROY_12". For "PROY_12",
        ' InStr returns 0, so the name is kept as it is.
        If InStr(6, e.Node.Name, "_") - 5 > 0 Then
            NomNodoProy = Mid(e.Node.Name, 1, 4) & Mid(e.Node.Name, 5, InStr(6, e.Node.Name, "_") - 5)
        Else
            NomNodoProy = e.Node.Name
        End If

        '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=
        'Localice el que debe pintarse de color rojo...
        '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=
        i = 1
        ' Walks PROY_1, PROY_2, … until a name is not found, so it depends on the numbers being
        ' consecutive from 1. The selected project turns red and the rest turn black, and PROY_SEL
        ' stays -1 when nothing matches.
        PROY_SEL = -1
        Do
            TN = BuscaNodoNombre(tvExpProy.Nodes, "PROY_" & i)
            If Not TN Is Nothing And NomNodoProy = "PROY_" & i Then
                TN.ForeColor = Color.Red
                PROY_SEL = i
            ElseIf Not TN Is Nothing Then
                TN.ForeColor = Color.Black
            End If
            i = i + 1
        Loop Until TN Is Nothing
        '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=
        'Si el proyecto que esta cargado es el que selecciono...
        If PROY_SEL > 0 AndAlso UCase(Proyectos(PROY_SEL - 1)) = UCase(Proyecto.Archivo) Then
            btEliProy.Enabled = False
            btConfProy.Enabled = True
        Else
            btEliProy.Enabled = True
            btConfProy.Enabled = False
        End If
        btCarProy.Enabled = True

    End Sub
    '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=
    Private Sub tvExpProy_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tvExpProy.KeyUp

        ' Keys trigger the same handlers as the buttons, and only while those buttons are enabled.
        Select Case e.KeyCode
            Case Keys.Enter 'Carga el proyecto
                If btCarProy.Enabled Then btCarProy_Click(Nothing, Nothing)
            Case Keys.Space 'ConfiguraProyecto
                If btConfProy.Enabled Then btConfProy_Click(Nothing, Nothing)
            Case Keys.Delete 'Borra el proyecto
                If btEliProy.Enabled Then btEliProy_Click(Nothing, Nothing)
            Case Keys.Insert
                If tsbNuevoProy.Enabled Then tsbNuevoProy_Click(Nothing, Nothing)
        End Select
    End Sub
    '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=
    Private Sub tvExpProy_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvExpProy.MouseMove
        ' Static locals persist across events. r remembers the last project opened for preview, so
        ' hovering over the same node does not reopen the file, and m is one preview window reused
        ' for every hover.
        Static r As New ClsProyCAPRA(Nothing)
        Static m As New frmVistaProy
        Dim i As Integer
        Dim j As Integer
        Dim MismoProy As Boolean
        Dim p As Point


        Dim NodoProy As TreeNode
        MismoProy = False

        '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=
        For i = 0 To tvExpProy.Nodes.Count - 1
            For Each NodoProy In tvExpProy.Nodes(i).Nodes
                With NodoProy.Bounds
                    If e.X > .X And e.X <= .X + .Width Then
                        If e.Y > .Y And e.Y <= .Y + .Height Then
                            '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=
                            If InStr(NodoProy.Name, "PROY_") > 0 Then
                                '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=

                                j = ValNum(Mid(NodoProy.Name, 6)) - 1
                                If j >= 0 And j < Proyectos.Length Then
                                    If UCase(r.Archivo) = UCase(Proyectos(j)) Then
                                        MismoProy = True
                                    End If

                                    ' The first move over a new project only opens it. MismoProy
                                    ' stays False, so the loop goes on and the preview is hidden.
                                    ' The preview appears on the next move over the same node.
                                    If Not MismoProy Then r.Open(Proyectos(j), False)

                                    If MismoProy Then
                                        p = e.Location
                                        ' Places the preview 80 pixels to the right of the tree
                                        ' and 150 pixels below the node's top.
                                        p.X = sender.left + sender.Width + 80
                                        p.Y = .Top + sender.top + 150
                                        m.Location = p
                                        m.BackgroundImage = r.MiniVista

                                        ' With no MiniVista image the window is neither shown nor
                                        ' hidden, because Exit Sub still runs below.
                                        If Not IsNothing(m.BackgroundImage) Then
                                            m.Width = m.BackgroundImage.Width
                                            m.Height = m.BackgroundImage.Height + 25

                                            If Not m.Visible Then
                                                m.Show(Me)
                                            End If
                                        End If

                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If
                    End If
                End With
            Next
        Next
        ' Reached when the pointer is over no project node, or right after a new project was
        ' opened.
        m.Hide()
        '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=

    End Sub
    '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=
    Private Sub tvExpProy_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvExpProy.NodeMouseDoubleClick
        ' Only creation and edit date nodes respond. Their Tag holds the dd/MM/yy text written in
        ' CrearArbolProyectos, which is shown in a modal calendar.
        If InStr(e.Node.Name, "_FECH") > 0 Then
            Dim fecha As New frmFecha
            Dim p As Point

            p = e.Location
            p.X = p.X + sender.left
            p.Y = p.Y + (sender.top + 32)

            fecha.Location = p
            fecha.CancelButton = fecha.btCerrar

            Dim tfech As Date
            tfech = Date.ParseExact(e.Node.Tag, "dd/MM/yy", Nothing)
            fecha.mcCalendario.SetDate(tfech)

            fecha.ShowDialog(Me)

        End If

    End Sub
    '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=
    Private Sub btEliProy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEliProy.Click
        Dim i As Integer
        Dim newval As String

        ' Removes the selected project's stored entry only, by shifting later entries down. The
        ' project file itself is not touched.
        i = PROY_SEL

        '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=
        If PROY_SEL - 1 < 0 Or Proyectos.Length = 0 Or PROY_SEL - 1 = PROY_ACT - 1 Then Exit Sub

        ' Example: with PROY1 to PROY3 and PROY_SEL = 2, PROY2 takes PROY3's value, PROY3 becomes
        ' "", and the loop stops at PROY4.
        Do
            newval = GetSetting("CAPRASIG", "PROYECTOS", "PROY" & i, "")
            If newval = "" Then Exit Do
            SaveSetting("CAPRASIG", "PROYECTOS", "PROY" & i, GetSetting("CAPRASIG", "PROYECTOS", "PROY" & i + 1, ""))
            i = i + 1
        Loop Until newval = ""

        ' The selection is cleared because the rebuild renumbers the nodes, and the old number may
        ' now point to a different project.
        PROY_SEL = -1
        btCarProy.Enabled = False
        btEliProy.Enabled = False
        btConfProy.Enabled = False
        CrearArbolProyectos()
    End Sub
    '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=
    Public Sub btCarProy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCarProy.Click
        '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=
        If PROY_SEL - 1 < 0 Or Proyectos.Length = 0 Then
            MsgBox(FormatStr(My.Resources.ModPrin.PrinProyCarg, 50), MsgBoxStyle.Critical)
            Exit Sub
        End If

        '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=
        AbrirPROYECTO(Proyectos(PROY_SEL - 1), True)
    End Sub
    '-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=
    Private Sub btConfProy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConfProy.Click
        ' Opens the project properties dialog modally.
        Dim fpp As New frmPropProy
        fpp.ShowDialog(Me)
    End Sub
#End Region

End Class
