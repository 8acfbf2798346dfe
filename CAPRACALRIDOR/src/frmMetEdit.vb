' Loads an XML file into a tree view, shows the text values under the selected tree node as
' labelled text boxes, and writes edited values back into the same file. Setting Archivo reads the
' file and fills the tree. Selecting a tree node rebuilds the text boxes in pConExt from the
' XmlNodeList that UltListXml is left pointing at. Editing an enabled box records it in ArrObjsCam
' and enables btAplicar, whose Enabled state doubles as the unsaved-changes flag that selection
' and closing ask about. Apply finds each recorded box's node by its Tag inside UltListXml, writes
' the text and saves the whole document.
Imports System.Xml
Imports System.Collections.Generic
Imports WELTEZO.MetadatosCAPRA
Imports Crisis.GeneralFunctions
Imports WELTEZO.LossFunctions


Imports CrisisNames


Public Class frmMetEdit
    ''' <summary>
    ''' Setting the path immediately reloads the document and rebuilds the tree, so it must be set
    ''' after the form's controls exist; getting just returns the stored path.
    ''' </summary>
    Public Property Archivo() As String
        Get
            Return ArcStr
        End Get
        Set(ByVal value As String)
            ArcStr = value
            LeerPropiedades()
        End Set
    End Property

    Private ArcStr As String 'Ruta al XML a editar

    Private Xml As XmlDocument 'Documento XML segun la clase .net
    ''' <summary>
    ''' Holds each edited text box once, in the order it was first changed; emptied after a save or
    ''' a new selection.
    ''' </summary>
    Private ArrObjsCam() As Object = {} 'Arreglo con los cuadros de texto de los campos cambiados

    ''' <summary>
    ''' Child list of the XML node matched by the current tree selection; control building and the
    ''' BuscarNodo lookups during Apply both work only inside it.
    ''' </summary>
    Private UltListXml As XmlNodeList

    Private Sub btAplicar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAplicar.Click
        ' Or does not short-circuit, so both checks are evaluated; neither can throw, so this is
        ' harmless.
        If ArrObjsCam.Length = 0 Or IsNothing(UltListXml) Then
            'Aqui mostraria un mensaje indicando que no hay cambios que guardar
            'Pero en este caso he considerado que esto se entienda como un error
            btAplicar.Enabled = False
            Exit Sub
        End If

        lbMensaje.Text = My.Resources.ModVentanas.VenMetEdit1

        For ICam = 0 To ArrObjsCam.Length - 1
            'Buscar el XmlNode correspondiente
            Dim NdCam As XmlNode = BuscarNodo(UltListXml, CStr(ArrObjsCam(ICam).tag))
            If Not IsNothing(NdCam) Then
                ' An empty element has no text node yet, so one is created; otherwise the existing
                ' first child's value is overwritten.
                If IsNothing(NdCam.FirstChild) Then
                    NdCam.AppendChild(Xml.CreateTextNode(CStr(ArrObjsCam(ICam).text)))
                Else
                    NdCam.FirstChild.Value = CStr(ArrObjsCam(ICam).text)
                End If
            End If
        Next

        ' The whole document is written over the source file, not only the edited nodes.
        Xml.Save(ArcStr)

        lbMensaje.Text = My.Resources.ModVentanas.VenMetEdit2

        btAplicar.Enabled = False
        ' Resizing to -1 leaves an empty array, the same state as the field initializer, so the
        ' Length = 0 test above sees no pending changes.
        ReDim ArrObjsCam(-1)
    End Sub

    Private Sub btCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCerrar.Click
        Me.Close()
    End Sub

    Private Sub frmMetEdit_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Apply being enabled means unsaved edits; any answer but Yes keeps the form open.
        If btAplicar.Enabled = True Then
            Dim Resp As Integer = MsgBox(FormatStr(My.Resources.ModVentanas.VenMetEdit3, 50), MsgBoxStyle.Question Or MsgBoxStyle.YesNo)
            If Resp <> vbYes Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' Drops the document reference and forces a collection so the loaded XML is released as
        ' the form closes.
        Xml = Nothing
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    Private Sub LeerPropiedades()
        ' A missing file shows an error and closes the form without loading anything.
        If Not My.Computer.FileSystem.FileExists(ArcStr) Then
            MsgBox(FormatStr(My.Resources.ModVentanas.VenMetEdit4, 50), MsgBoxStyle.Critical)
            Me.Close()
            Exit Sub
        End If

        lbMensaje.Text = My.Resources.ModVentanas.VenMetEdit5

        Xml = New XmlDocument
        Xml.Load(ArcStr)


        tvXmlNodes.Nodes.Clear()
        Dim NdPadre, NdH1, NdH2 As TreeNode

        ' Only three levels go into the tree: each top-level document node and each of its
        ' children become folder nodes tagged "DIR", and third-level nodes are added only when
        ' complex.
        For Each Nd As XmlNode In Xml.ChildNodes
            NdPadre = tvXmlNodes.Nodes.Add(Nd.Name)
            NdPadre.ImageIndex = 0
            NdPadre.SelectedImageIndex = 0
            NdPadre.Tag = "DIR"

            For Each NodoHijo1 As XmlNode In Nd.ChildNodes
                NdH1 = NdPadre.Nodes.Add(NodoHijo1.Name)
                NdH1.ImageIndex = 0
                NdH1.SelectedImageIndex = 0
                NdH1.Tag = "DIR"

                For Each NodoHijo2 As XmlNode In NodoHijo1.ChildNodes
                    ' A third-level node counts as complex when it has more than one child, or one
                    ' child that itself has children; e.g. <a>text</a> is skipped and
                    ' <a><b>x</b></a> is added. Such nodes get image 2 and no Tag, which later
                    ' sends them to CrearControles instead of CrearContUnicos.
                    If NodoHijo2.HasChildNodes Then
                        Dim EsCapXt As Boolean = False
                        If NodoHijo2.ChildNodes.Count > 1 Then
                            EsCapXt = True
                        ElseIf NodoHijo2.ChildNodes(0).HasChildNodes Then
                            EsCapXt = True
                        End If
                        If EsCapXt Then
                            NdH2 = NdH1.Nodes.Add(NodoHijo2.Name)
                            NdH2.ImageIndex = 2
                            NdH2.SelectedImageIndex = 2
                        End If
                    End If
                Next
            Next
            NdPadre.Expand()
        Next


        lbMensaje.Text = My.Resources.ModVentanas.VenMetEdit6
    End Sub

    ''' <summary>
    ''' One handler serves all four expand and collapse events; e is late bound so its node property
    ''' works for both event argument types.
    ''' </summary>
    Private Sub tvXmlNodes_BeforeExpand(ByVal sender As Object, ByVal e As Object) Handles tvXmlNodes.BeforeCollapse, tvXmlNodes.BeforeExpand, _
        tvXmlNodes.AfterCollapse, tvXmlNodes.AfterExpand
        Dim Nodo As TreeNode
        Nodo = e.node

        ' Only nodes with children swap between the closed (0) and open (1) images, so the
        ' third-level entries keep image 2.
        If Nodo.Nodes.Count > 0 Then
            If Nodo.IsExpanded Then
                Nodo.ImageIndex = 1
            Else
                Nodo.ImageIndex = 0
            End If
            Nodo.SelectedImageIndex = Nodo.ImageIndex
        End If
    End Sub

    Private Sub tvXmlNodes_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvXmlNodes.AfterSelect
        Dim NodoSel As TreeNode = e.Node

        Dim RutaNd As String

        lbMensaje.Text = My.Resources.ModVentanas.VenMetEdit7

        ' Declining keeps the current boxes and pending edits, although the tree selection itself
        ' has already moved.
        If btAplicar.Enabled = True Then
            Dim Resp As Integer = MsgBox(FormatStr(My.Resources.ModVentanas.VenMetEdit8, 50), MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical)
            If Resp <> vbYes Then
                Exit Sub
            End If
        End If

        btAplicar.Enabled = False
        ReDim ArrObjsCam(-1)

        pConExt.Visible = False
        ' Controls are detached first and their fonts gathered through the whole child tree,
        ' because each group box and text box was given a newly created Font that disposing the
        ' control does not free.
        Dim Fuentes As New List(Of Font)
        Dim CtlsAnt(pConExt.Controls.Count - 1) As Control
        pConExt.Controls.CopyTo(CtlsAnt, 0)
        pConExt.Controls.Clear()
        For Each Ctl As Control In CtlsAnt
            ReunirFuentes(Ctl, Fuentes)
            Ctl.Dispose()
        Next
        For Each Fte As Font In Fuentes
            Fte.Dispose()
        Next

        ' The search restarts from the document's top-level nodes on every selection.
        UltListXml = Xml.ChildNodes

        RutaNd = NodoSel.FullPath

        ' Each pass peels off one "\"-separated segment and descends into the child list of the
        ' first node with that name; tree depth is at most three, so three passes cover every
        ' path. For "A\B\C" the passes match A, B and C, and RutaNd ends as "C", which becomes the
        ' group box title. When no segment is left, later passes search again for the last name.
        For IWFor = 0 To 2
            Dim Ubic As String
            If InStr(RutaNd, "\") > 0 Then
                Ubic = Mid(RutaNd, 1, InStr(RutaNd, "\") - 1)
                RutaNd = Mid(RutaNd, InStr(RutaNd, "\") + 1)
            Else
                Ubic = RutaNd
            End If

            For Each Nd As XmlNode In UltListXml
                If Nd.Name = Ubic Then
                    UltListXml = Nd.ChildNodes
                    Exit For
                End If
            Next
        Next

        ' Folder nodes show only their simple children; complex third-level nodes get every
        ' descendant through the recursive builder.
        If NodoSel.Tag = "DIR" Then
            CrearContUnicos(RutaNd, UltListXml)
        Else
            CrearControles(RutaNd, 0, pConExt, UltListXml)
        End If

        pConExt.Visible = True

        If pConExt.Controls.Count = 0 Then
            lbNoCont.Visible = True
        Else
            lbNoCont.Visible = False
        End If

        lbMensaje.Text = My.Resources.ModVentanas.VenMetEdit9
    End Sub

    ''' <summary>
    ''' Builds one group box with a row for each child in ListaXml that holds a single simple value;
    ''' children with nested structure are left to their own tree nodes, and the box is removed
    ''' again if no row was added.
    ''' </summary>
    Private Sub CrearContUnicos(ByVal Nombre As String, ByRef ListaXml As XmlNodeList)
        Dim GBox As New GroupBox
        Dim MlX As Integer
        Dim NumCont As Integer = 0
        Dim NomSrch As String
        Dim PosVer As Integer = 10
        Dim ETag As Label
        Dim NT, TNod As XmlNode
        Dim ConHijos As Boolean

        With GBox
            .Parent = pConExt
            .Font = New Font(Font, FontStyle.Bold)
            .Text = Nombre
            .Width = pConExt.Width - 20
            .Left = 10
            .Top = 5
        End With

        NumCont = 0
        For Each NT In ListaXml
            NomSrch = NT.Name
            ConHijos = False
            If NT.HasChildNodes Then
                If NT.ChildNodes.Count > 1 Then

                    ConHijos = True
                ElseIf NT.ChildNodes(0).HasChildNodes Then
                    ConHijos = True
                End If
            End If

            ' Item on an XmlNodeList returns Nothing past the end, so elements with no content are
            ' skipped here instead of failing.
            If ConHijos = False And Not IsNothing(NT.ChildNodes(0)) Then
                TNod = NT.ChildNodes(0)
                ' When the single child is an element, the label and Tag become "parent/child",
                ' the form BuscarNodo also recognises.
                If TNod.Name <> "#text" Then NomSrch = NomSrch & "/" & TNod.Name

                ETag = New Label

                If NumCont = 0 Then PosVer = PosVer + 5

                With ETag
                    .Parent = GBox
                    .Text = NomSrch
                    .Left = 5
                    .Width = GBox.Width / 3
                    .Top = PosVer
                    .AutoSize = False
                    If TNod.IsReadOnly = True Then
                        .ForeColor = Color.Gray
                    Else
                        .ForeColor = Color.Blue
                    End If

                End With

                Dim TxtCont As New TextBox

                With TxtCont
                    .Parent = GBox
                    If Not IsNothing(TNod.ChildNodes(0)) Then
                        .Text = TNod.ChildNodes(0).Value
                    Else
                        .Text = TNod.Value
                    End If

                    .Left = 10 + ETag.Width
                    .Width = GBox.Width - .Left - 10

                    .Top = ETag.Top
                    .Height = ETag.Height
                    .Font = New Font(Font, FontStyle.Regular)
                    .Multiline = False
                    .WordWrap = False

                    .Tag = NomSrch
                    .Enabled = Not TNod.IsReadOnly

                    ' Rough wrap estimate at 6 pixels per character: 200 characters in a 300-pixel
                    ' box gives CInt(4.0) = 4, so the box gets four times the label height and
                    ' wraps; a result of 1 or 0 stays single-line.
                    MlX = CInt(Len(.Text) * 6 / .Width)
                    If MlX > 1 Then
                        .Height = .Height * MlX
                        .Multiline = True
                        .WordWrap = True
                    End If

                    ' Read-only nodes get a disabled box with no handler, so they can never be
                    ' recorded as changed.
                    If .Enabled = True Then AddHandler TxtCont.TextChanged, AddressOf CambiosCampos


                End With

                PosVer = TxtCont.Height + PosVer + 3
                GBox.Height = PosVer + 5
                NumCont = NumCont + 1

            End If
        Next
        If NumCont = 0 Then pConExt.Controls.Remove(GBox)
    End Sub

    ''' <summary>
    ''' Lays out ListaXml inside a group box placed in Contenedor at PosVer + 5 and returns the y
    ''' coordinate just below that box (top + height + 5), so the caller can place its next row
    ''' there; nodes with several children recurse into a nested box inside this one.
    ''' </summary>
    Private Function CrearControles(ByVal Nombre As String, ByVal PosVer As Integer, ByRef Contenedor As Object, ByRef ListaXml As XmlNodeList) As Integer
        ' An empty list creates nothing and returns 0.
        If ListaXml.Count = 0 Then Exit Function
        Dim GBox As New GroupBox
        Dim MlX, NumCont As Integer
        Dim NomSrch As String
        Dim PosAct As Integer = 10
        Dim ETag As Label

        With GBox
            .Parent = Contenedor
            .Font = New Font(Me.Font, FontStyle.Bold)
            .Text = Nombre
            .Width = Contenedor.Width - 20
            .Left = 10
            .Top = PosVer + 5
        End With

        NumCont = 0
        For Each NomBD As XmlNode In ListaXml
            NomSrch = NomBD.Name

            If NomBD.HasChildNodes Then
                If NomBD.ChildNodes.Count > 1 Then
                    PosAct = PosAct + 5
                    ' The nested box starts at the current row position and the next row continues
                    ' below the returned value; NumCont is not incremented for it.
                    PosAct = CrearControles(NomBD.Name, PosAct, GBox, NomBD.ChildNodes)
                    PosVer = PosAct
                    GBox.Height = PosAct + 5
                    Continue For
                ElseIf NomBD.ChildNodes.Count = 1 Then
                    ' A single child is shown in place of its parent, e.g. <x><y>5</y></x> gives
                    ' the label "x/y" with value 5, while a lone text child keeps just "x".
                    NomBD = NomBD.ChildNodes(0)
                    If NomBD.Name <> "#text" Then NomSrch = NomSrch & "/" & NomBD.Name
                End If
            End If


            ETag = New Label

            If NumCont = 0 Then PosAct = PosAct + 5

            With ETag
                .Parent = GBox
                .Text = NomSrch
                .Left = 5
                .Width = GBox.Width / 3
                .Top = PosAct
                .AutoSize = False
                If NomBD.IsReadOnly = True Then
                    .ForeColor = Color.Gray
                Else
                    .ForeColor = Color.Blue
                End If

            End With

            Dim TxtCont As New TextBox

            With TxtCont
                .Parent = GBox
                If Not IsNothing(NomBD.ChildNodes(0)) Then
                    .Text = NomBD.ChildNodes(0).Value
                Else
                    ' A node without children shows its own Value, which is Nothing (an empty box)
                    ' for an empty element and the text itself for a text node.
                    .Text = NomBD.Value
                End If

                .Left = 10 + ETag.Width
                .Width = GBox.Width - .Left - 10
                .Top = ETag.Top
                .Height = ETag.Height
                .Font = New Font(Me.Font, FontStyle.Regular)
                .Multiline = False
                .WordWrap = False

                .Tag = NomSrch
                .Enabled = Not NomBD.IsReadOnly

                MlX = CInt(Len(.Text) * 6 / .Width)
                If MlX > 1 Then
                    .Height = .Height * MlX
                    .Multiline = True
                    .WordWrap = True
                End If

                If .Enabled = True Then AddHandler TxtCont.TextChanged, AddressOf CambiosCampos

            End With

            PosAct = TxtCont.Height + PosAct + 3
            GBox.Height = PosAct + 5
            NumCont = NumCont + 1

        Next
        Return GBox.Top + GBox.Height + 5
    End Function

    ''' <summary>
    ''' Shared TextChanged handler: enables Apply and appends the sender to ArrObjsCam unless that
    ''' box is already there, so repeated typing in one box records it once.
    ''' </summary>
    Private Sub CambiosCampos(ByVal sender As Object, ByVal e As EventArgs)
        btAplicar.Enabled = True

        For ICam = 0 To ArrObjsCam.Length - 1
            If ArrObjsCam(ICam) Is sender Then Exit Sub
        Next

        ReDim Preserve ArrObjsCam(ArrObjsCam.Length)
        ArrObjsCam(ArrObjsCam.Length - 1) = sender
    End Sub

    ''' <summary>
    ''' Depth-first, case-insensitive search through Lista and all descendants; at each node it
    ''' tries the name, then "name/firstchildname" (returning the child), before recursing, and
    ''' returns Nothing when nothing matches.
    ''' </summary>
    Private Function BuscarNodo(ByVal Lista As XmlNodeList, ByVal Etiq As String) As XmlNode
        For Each Nd As XmlNode In Lista
            If UCase(Etiq) = UCase(Nd.Name) Then Return Nd
            If Not IsNothing(Nd.FirstChild) AndAlso UCase(Etiq) = UCase(Nd.Name & "/" & Nd.FirstChild.Name) Then Return Nd.FirstChild
            Dim Hallado As XmlNode = BuscarNodo(Nd.ChildNodes, Etiq)
            If Not IsNothing(Hallado) Then Return Hallado
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Adds the font of Ctl and of every nested control; a child using its parent's font adds that
    ''' same Font again, so the list can repeat entries.
    ''' </summary>
    Private Sub ReunirFuentes(ByVal Ctl As Control, ByVal Fuentes As List(Of Font))
        Fuentes.Add(Ctl.Font)
        For Each Hijo As Control In Ctl.Controls
            ReunirFuentes(Hijo, Fuentes)
        Next
    End Sub
End Class
