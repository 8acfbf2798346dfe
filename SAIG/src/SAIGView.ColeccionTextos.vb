' Keeps a layer's polylines and texts in arrays where each item's ID equals its slot index, and
' provides adding, removal with shifting, redrawing, disposal and binary save/load for them. The
' grid part exposes read-only limits and sizes taken from its ObjVis object, or 0 when ObjVis is
' missing. Save writes the array's upper bound and then each item in index order, and Open reads
' them back in that same order, so the two must stay in step. Redraw, save and load report
' progress through EnviarAvance. Redraw also advances the layer's shared Cap.ConObjs counter
' against Cap.ToTObjs.
Imports Crisis2D.Geometry
Imports System.ComponentModel
Imports Microsoft.Win32
Imports SAIG.GIS
Imports System.Drawing.Drawing2D
Imports WELTEZO.FileTypes
Imports WELTEZO.HazardGrid
Imports WELTEZO.Capra
Partial Public Class SAIGView
    Inherits UserControl

#Region "Clases"
    Partial Public Class Capa
        Partial Public Class ColeccionPoliLineas
            ''' <summary>
            ''' Finds the item by reference, not by ID, then disposes it and closes the gap so that
            ''' IDs remain equal to slot indices. For example, with three items, removing slot 1
            ''' moves slot 2 into slot 1 with ID 1, clears the last slot and shrinks the array to
            ''' length 2. Returns silently if the item is not found.
            ''' </summary>
            Public Sub Remove(ByRef Value As Grilla)
                Dim i As Integer
                Dim Pos As Integer = -1

                If IsNothing(APoliLineas) Then Exit Sub
                If IsNothing(Value) Then Exit Sub

                'Buscar el item en el vector
                For i = 0 To APoliLineas.Length - 1
                    If APoliLineas(i) Is Value Then
                        Pos = i
                        Exit For
                    End If
                Next

                If Pos < 0 Then Exit Sub
                APoliLineas(Pos).Dispose()
                'Actualizar ID
                APoliLineas(Pos) = Nothing
                For i = Pos To APoliLineas.Length - 2
                    APoliLineas(i) = APoliLineas(i + 1)
                    APoliLineas(i).ID = i
                Next

                APoliLineas(APoliLineas.Length - 1) = Nothing
                ' Removing the only item leaves an upper bound of -1, so the array becomes Nothing
                ' rather than empty.
                If APoliLineas.Length - 2 >= 0 Then ReDim Preserve APoliLineas(APoliLineas.Length - 2) Else APoliLineas = Nothing
            End Sub
            ''' <summary>
            ''' Index-based version of Remove: indexes outside 0 to Length-1 are ignored, otherwise
            ''' the same dispose, shift, renumber and shrink steps follow.
            ''' </summary>
            Public Sub RemoveAt(ByVal Index As Integer)
                Dim i As Integer

                If IsNothing(APoliLineas) Then Exit Sub
                If Index < 0 Then Exit Sub
                If Index > APoliLineas.Length - 1 Then Exit Sub

                APoliLineas(Index).Dispose()

                'Actualizar ID
                APoliLineas(Index) = Nothing
                For i = Index To APoliLineas.Length - 2
                    APoliLineas(i) = APoliLineas(i + 1)
                    APoliLineas(i).ID = i
                Next

                APoliLineas(APoliLineas.Length - 1) = Nothing
                If APoliLineas.Length - 2 >= 0 Then ReDim Preserve APoliLineas(APoliLineas.Length - 2) Else APoliLineas = Nothing
            End Sub

            ''' <summary>
            ''' Redraws each polyline, then draws its edges. Progress is the layer-wide ratio
            ''' ConObjs/(ToTObjs+1), which other collections of the layer also advance, and it is
            ''' reported only when it has risen by more than 0.05 since the last report. Cancelling
            ''' through CancelRedraw or the Escape key stops the loop, but edge drawing still runs.
            ''' </summary>
            Public Sub Redibujar()
                Dim i As Integer
                Dim LastAvance As Single
                Dim ActAvance As Single

                For i = 0 To Count
                    APoliLineas(i).Redibujar()
                    Cap.ConObjs += 1
                    ActAvance = Cap.ConObjs / (Cap.ToTObjs + 1)
                    If ActAvance - LastAvance > 0.05 Then
                        EnviarAvance(ActAvance)
                        LastAvance = ActAvance
                    End If
                    CronosActual(False)
                    If CancelRedraw Then Exit For
                    If KeyStatus(Keys.Escape) Then Exit For
                Next

                LimDegradar2()
            End Sub
            ''' <summary>
            ''' Draws each polyline's edge with a pen of width Degradar, in its brush colour at
            ''' alpha 127 (about half transparent). The layer is read from the first polyline's
            ''' CapaPadre, so the Count check must come first, to avoid indexing an empty
            ''' collection. Nothing is drawn when Degradar is 0 or negative or when the layer is
            ''' hidden.
            ''' </summary>
            Private Sub LimDegradar2()
                If Count < 0 Then Exit Sub
                Dim Capa1 As Capa = APoliLineas(0).CapaPadre

                If Capa1.Degradar <= 0 Then Exit Sub
                If Capa1.Visible = False Then Exit Sub

                Dim i As Integer
                Dim PenLim As New Pen(Color.Black)
                Dim BrushTemp As SolidBrush

                For i = 0 To Count
                    BrushTemp = APoliLineas(i).Brocha

                    'Calcular color limite
                    PenLim.Color = Color.FromArgb(127, BrushTemp.Color)
                    PenLim.Width = Capa1.Degradar
                    APoliLineas(i).RedibujarLimite(PenLim)
                Next
                PenLim.Dispose()
            End Sub
#Region "Liberar Memoria"
            ''' <summary>
            ''' Disposes every item and drops the array, so later Add calls start from a fresh
            ''' one-slot array.
            ''' </summary>
            Public Sub Dispose()
                For i As Integer = 0 To Count
                    APoliLineas(i).Dispose()
                Next
                APoliLineas = Nothing
            End Sub
#End Region
            ''' <summary>
            ''' Writes the upper bound first (-1 for an empty collection) so that Open knows how
            ''' many items to read, then has each item write itself. With Total 99 the ratio is
            ''' i/100, so reports first happen at i=3 (0.03) and then at i=6. The last report stays
            ''' below 1, because the loop ends at Total/(Total+1).
            ''' </summary>
            Protected Friend Sub Save(ByVal Archivo As Integer)
                If Not IsNothing(Cap) Then EnviarMensaje(Cap.Nombre & My.Resources.ContRes.ContSAIGTxt23)
                Dim i As Integer
                Dim LastAvance As Single
                Dim Total As Integer = Count

                FilePut(Archivo, Total)

                LastAvance = 0
                For i = 0 To Total
                    If i / (Total + 1) - LastAvance > 0.025 Then
                        LastAvance = i / (Total + 1)
                        EnviarAvance(LastAvance)
                    End If

                    APoliLineas(i).Save(Archivo)
                Next
            End Sub

            ''' <summary>
            ''' Reads the stored upper bound. The array is resized only when the layer has no Shape,
            ''' and otherwise keeps its current size. Every slot gets a PoliLinea, created if
            ''' missing and tied to this layer, but only slots up to the stored bound read their
            ''' data from the file.
            ''' </summary>
            Protected Friend Sub Open(ByVal Archivo As Integer)
                Dim i As Integer
                Dim LastAvance As Single, ActAvance As Single
                Dim Total As Integer
                FileGet(Archivo, Total)
                If Cap.Ocultar = False Then EnviarMensaje(Cap.Nombre & My.Resources.ContRes.ContSAIGTxt23)
                If IsNothing(Cap.Shape) Then Dimensionar(Total)
                LastAvance = 0
                For i = 0 To APoliLineas.Length - 1
                    ActAvance = i / (Total + 1)
                    If ActAvance - LastAvance > 0.025 Then
                        LastAvance = ActAvance
                        EnviarAvance(LastAvance)
                    End If
                    If IsNothing(APoliLineas(i)) = True Then APoliLineas(i) = New PoliLinea(Cap, i)
                    APoliLineas(i).CapaPadre = Cap
                    If i <= Total Then APoliLineas(i).Open(Archivo)
                Next
            End Sub
        End Class
        ''' <summary>
        ''' Same array-with-ID scheme as the polyline collection, applied to Texto objects.
        ''' </summary>
        Public Class ColeccionTextos
            Protected ATextos() As Texto
            Protected Friend Cap As Capa
            ''' <summary>
            ''' ReDim to -1 gives an empty array rather than Nothing, and Count reports -1 in both
            ''' cases.
            ''' </summary>
            Sub New(ByVal CapObj As Capa)
                ReDim ATextos(-1)
                Cap = CapObj
            End Sub
            ''' <summary>
            ''' Returns the highest valid index, not the number of items: -1 when empty or Nothing,
            ''' 0 for one item.
            ''' </summary>
            Public ReadOnly Property Count() As Integer
                Get
                    If IsNothing(ATextos) = False Then
                        Return ATextos.Length - 1
                    Else
                        Return -1
                    End If
                End Get
            End Property
            ''' <summary>
            ''' Grows the array by one, stores the text at the end and sets its ID to that slot. The
            ''' returned Count is therefore the new item's index. On an empty array GetUpperBound is
            ''' -1, so the first text goes to slot 0 with ID 0.
            ''' </summary>
            Public Function Add(ByVal Tex As Texto) As Integer
                Dim LastInd As Integer

                If IsNothing(ATextos) Then
                    ReDim ATextos(0)
                    ATextos(0) = Tex
                    ATextos(0).ID = 0
                Else
                    LastInd = ATextos.GetUpperBound(0)
                    ReDim Preserve ATextos(LastInd + 1)
                    ATextos(LastInd + 1) = Tex
                    ATextos(LastInd + 1).ID = LastInd + 1
                End If
                Return Count
            End Function

            Public Sub Clear()
                If IsNothing(ATextos) = False Then
                    ' Sets the entries to Nothing without disposing them, then empties the array,
                    ' so Count returns -1.
                    Array.Clear(ATextos, 0, ATextos.Length)
                    ReDim ATextos(-1)
                End If
            End Sub

            ''' <summary>
            ''' Total is an upper bound, and values below -1 are clamped so that any negative
            ''' request yields an empty array. ReDim Preserve keeps existing entries that fit under
            ''' the new bound.
            ''' </summary>
            Public Sub Dimensionar(ByVal Total As Long)
                If Total < -1 Then Total = -1
                ReDim Preserve ATextos(Total)
            End Sub

            ''' <summary>
            ''' Positional access. An index outside the array raises the array's out-of-range
            ''' exception.
            ''' </summary>
            Default Public Property Item(ByVal Index As Integer) As Texto
                Get
                    Return CType(ATextos.GetValue(Index), Texto)
                End Get
                Set(value As Texto)
                    ATextos.SetValue(value, Index)
                End Set
            End Property

            ''' <summary>
            ''' Linear search on the ID field rather than on position. The getter returns Nothing
            ''' when no ID matches.
            ''' </summary>
            Public Property ItemID(ByVal IDBusca As Integer) As Texto
                Get
                    Dim i As Integer

                    If IsNothing(ATextos) = False Then
                        For i = 0 To ATextos.Length - 1
                            If ATextos(i).ID = IDBusca Then Return ATextos(i)
                        Next
                    End If

                    Return Nothing
                End Get
                Set(value As Texto)
                    Dim i As Integer

                    If IsNothing(ATextos) = False Then
                        For i = 0 To ATextos.Length - 1
                            If ATextos(i).ID = IDBusca Then
                                ATextos(i) = value
                                Exit Property
                            End If
                        Next
                    End If
                End Set
            End Property
            ''' <summary>
            ''' Matches by reference against the array entries, then disposes, shifts and renumbers
            ''' the texts after it, so IDs stay equal to indices. The array becomes Nothing when the
            ''' last text is removed.
            ''' </summary>
            Public Sub Remove(ByRef Value As Grilla)
                Dim i As Integer
                Dim Pos As Integer = -1
                If IsNothing(ATextos) Then Exit Sub
                If IsNothing(Value) Then Exit Sub
                'Buscar el item en el vector
                For i = 0 To ATextos.Length - 1
                    If ATextos(i) Is Value Then
                        Pos = i
                        Exit For
                    End If
                Next
                If Pos < 0 Then Exit Sub
                ATextos(Pos).Dispose()
                'Actualizar ID
                ATextos(Pos) = Nothing
                For i = Pos To ATextos.Length - 2
                    ATextos(i) = ATextos(i + 1)
                    ATextos(i).ID = i
                Next
                ATextos(ATextos.Length - 1) = Nothing
                If ATextos.Length - 2 >= 0 Then ReDim Preserve ATextos(ATextos.Length - 2) Else ATextos = Nothing
            End Sub
            ''' <summary>
            ''' Ignores indexes outside 0 to Length-1. Otherwise it disposes the text, shifts later
            ''' texts down one slot with renumbered IDs, and shrinks the array by one.
            ''' </summary>
            Public Sub RemoveAt(ByVal Index As Integer)
                Dim i As Integer
                If IsNothing(ATextos) Then Exit Sub
                If Index < 0 Then Exit Sub
                If Index > ATextos.Length - 1 Then Exit Sub
                ATextos(Index).Dispose()
                'Actualizar ID
                ATextos(Index) = Nothing
                For i = Index To ATextos.Length - 2
                    ATextos(i) = ATextos(i + 1)
                    ATextos(i).ID = i
                Next
                ATextos(ATextos.Length - 1) = Nothing
                If ATextos.Length - 2 >= 0 Then ReDim Preserve ATextos(ATextos.Length - 2) Else ATextos = Nothing
            End Sub

            ''' <summary>
            ''' Same progress and cancel handling as the polyline redraw. It advances the layer
            ''' counter shared with other collections, so the ratio reflects the whole layer, not
            ''' just the texts.
            ''' </summary>
            Public Sub Redibujar()
                Dim i As Long = 0
                Dim LastAvance As Single
                Dim ActAvance As Single

                For i = 0 To Count
                    ATextos(i).Redibujar()
                    Cap.ConObjs += 1
                    ActAvance = Cap.ConObjs / (Cap.ToTObjs + 1)
                    If ActAvance - LastAvance > 0.05 Then
                        EnviarAvance(ActAvance)
                        LastAvance = ActAvance
                    End If
                    CronosActual(False)
                    If CancelRedraw Then Exit For
                    If KeyStatus(Keys.Escape) Then Exit For
                Next
            End Sub

            ''' <summary>
            ''' Disposes each text before dropping the array. Afterwards Count returns -1, and Add
            ''' starts a new array.
            ''' </summary>
            Public Sub Dispose()
                For i As Integer = 0 To Count
                    ATextos(i).Dispose()
                Next
                ATextos = Nothing
            End Sub

            ''' <summary>
            ''' Writes the upper bound and then each text in order. Open depends on this layout, and
            ''' on the 0.025 progress step, which gives roughly 40 reports at most.
            ''' </summary>
            Protected Friend Sub Save(ByVal Archivo As Integer)
                If Not IsNothing(Cap) Then EnviarMensaje(Cap.Nombre & My.Resources.ContRes.ContSAIGTxt24)
                Dim i As Integer
                Dim LastAvance As Single
                Dim Total As Integer = Count

                FilePut(Archivo, Total)

                LastAvance = 0
                For i = 0 To Total
                    If i / (Total + 1) - LastAvance > 0.025 Then
                        LastAvance = i / (Total + 1)
                        EnviarAvance(LastAvance)
                    End If

                    ATextos(i).Save(Archivo)
                Next
            End Sub

            ''' <summary>
            ''' Unlike the polyline loader, this always resizes to the stored bound and replaces
            ''' every slot with a new Texto tied to this layer. Texts already in the array are
            ''' overwritten without being disposed.
            ''' </summary>
            Protected Friend Sub Open(ByVal Archivo As Integer)
                Dim i As Integer
                Dim LastAvance As Single
                Dim Total As Integer
                FileGet(Archivo, Total)

                ' Cap may be Nothing here, so the check happens before reading Ocultar.
                If Not IsNothing(Cap) AndAlso Cap.Ocultar = False Then EnviarMensaje(Cap.Nombre & My.Resources.ContRes.ContSAIGTxt24)
                Dimensionar(Total)
                LastAvance = 0
                For i = 0 To Total
                    If i / (Total + 1) - LastAvance > 0.025 Then
                        LastAvance = i / (Total + 1)
                        EnviarAvance(LastAvance)
                    End If

                    ATextos(i) = New Texto
                    ATextos(i).CapaPadre = Cap
                    ATextos(i).Open(Archivo)
                Next
            End Sub
        End Class
        ''' <summary>
        ''' Signature for progress callbacks carrying a single fraction, used by Grilla's Avance
        ''' event.
        ''' </summary>
        Public Delegate Sub AvanceEventHandler(ByVal Valor As Single)
    End Class
    Partial Public Class Grilla
        Public Const Tipo As TipoDato = TipoDato.Grilla
        Public Unidades As String
        Private MatCOL(,) As Short
        Private CelCAM(,) As Integer

        ''' <summary>
        ''' Raised with a progress fraction of type Single, using the delegate declared in Capa.
        ''' </summary>
        Public Event Avance As AvanceEventHandler
        <SRDescription("ProGriTxt238")> _
        <SRCategory("Visualizacion")> _
        <SRDisplayName("ProGriTxt239")> _
        <Browsable(True)> _
        Public ReadOnly Property NumDATX() As Integer
            Get
                ' When ObjVis is Nothing the getter ends without a Return, so VB returns the
                ' Integer default 0.
                If IsNothing(ObjVis) = False Then
                    Return ObjVis.ColsDat
                End If
            End Get
        End Property
        <SRCategory("Visualizacion")> _
        <Browsable(True)> _
        <SRDisplayName("ProGriTxt237")> _
        <SRDescription("ProGriTxt236")> _
        Public ReadOnly Property NumDATY() As Integer
            Get
                ' Returns 0 when there is no ObjVis, otherwise the row count from ObjVis.FilsDat.
                If IsNothing(ObjVis) Then Return 0

                Return ObjVis.FilsDat
            End Get
        End Property
        'Limites
        <SRCategory("Limites")> _
        <SRDisplayName("ProGriTxt248")> _
        <Browsable(True)> _
        <SRDescription("ProGriTxt235")> _
        Public ReadOnly Property LMinX() As Single
            Get
                ' Each limit property below follows this pattern: it reads ObjVis and falls back
                ' to 0 when ObjVis is absent.
                If IsNothing(ObjVis) Then Return 0 Else Return ObjVis.IniX
            End Get
        End Property
        <SRDisplayName("ProGriTxt245")> _
        <SRDescription("ProGriTxt234")> _
        <Browsable(True)> _
        <SRCategory("Limites")> _
        Public ReadOnly Property LMinY() As Single
            Get
                If IsNothing(ObjVis) Then Return 0 Else Return ObjVis.IniY
            End Get
        End Property
        <SRCategory("Limites")> _
        <SRDescription("ProGriTxt233")> _
        <Browsable(True)> _
        <SRDisplayName("ProGriTxt243")> _
        Public ReadOnly Property LMaxX() As Single
            Get
                If IsNothing(ObjVis) Then Return 0 Else Return ObjVis.FinX
            End Get
        End Property
        <SRDisplayName("ProGriTxt241")> _
        <SRDescription("ProGriTxt232")> _
        <SRCategory("Limites")> _
        <Browsable(True)> _
        Public ReadOnly Property LMaxY() As Single
            Get
                If IsNothing(ObjVis) Then Return 0 Else Return ObjVis.FinY
            End Get
        End Property
        <SRDescription("ProGriTxt231")> _
        <SRCategory("Limites")> _
        <SRDisplayName("ProGriTxt230")> _
        <Browsable(True)> _
        Public ReadOnly Property LMaxZ() As Single
            Get
                If IsNothing(ObjVis) Then Return 0 Else Return ObjVis.MaxDat
            End Get
        End Property
        <Browsable(True)> _
        <SRDescription("ProGriTxt228")> _
        <SRDisplayName("ProGriTxt229")> _
        <SRCategory("Limites")> _
        Public ReadOnly Property LMinZ() As Single
            Get
                If IsNothing(ObjVis) Then Return 0 Else Return ObjVis.MinDat
            End Get
        End Property
        <SRCategory("Limites")> _
        <Browsable(True)> _
        <SRDescription("ProGriTxt226")> _
        <SRDisplayName("ProGriTxt227")> _
        Public ReadOnly Property MaxDatos() As Single
            Get
                If IsNothing(ObjVis) Then Return 0 Else Return ObjVis.MaximoAme
            End Get
        End Property
        <Browsable(True)> _
        <SRDescription("ProGriTxt224")> _
        <SRCategory("Limites")> _
        <SRDisplayName("ProGriTxt225")> _
        Public ReadOnly Property MinDatos() As Single
            Get
                If IsNothing(ObjVis) Then Return 0 Else Return ObjVis.MinimoAme
            End Get
        End Property
        <Browsable(False)> _
        <SRCategory("Configuracion")> _
        <SRDisplayName("ProGriTxt87")> _
        <SRDescription("ProGriTxt223")> _
        Public ReadOnly Property ID() As Integer
            Get
                Return VarGrillaId
            End Get
        End Property
        <SRDisplayName("ProGriTxt87")> _
        <SRCategory("Configuracion")> _
        <SRDescription("ProGriTxt223")> _
        <Browsable(False)> _
        Public ReadOnly Property Handle() As Long
            Get
                Return GrillaHandle
            End Get
        End Property
        <Browsable(False)> _
        <SRCategory("Configuracion")> _
        <SRDescription("ProGriTxt222")> _
        <SRDisplayName("Riesgo")> _
        Public Property SelRiesgo() As SiNO
            Get
                ' Converts the stored Boolean into the SiNO enum for the property grid.
                Return CType(RiesgoSel, SiNO)
            End Get
            Set(ByVal value As SiNO)
                ' The flag can be turned on only when Ame exists, and otherwise it is forced to
                ' False. CamCONF is set on every assignment, even when the value does not change.
                If IsNothing(Ame) Then RiesgoSel = False Else RiesgoSel = CBool(value)
                CamCONF = True
            End Set
        End Property
        Public ReadOnly Property TipoObj() As String
            Get
                ' Returns an empty string when there is no ObjVis to ask.
                If IsNothing(ObjVis) Then Return "" Else Return ObjVis.TipoObj
            End Get
        End Property

    End Class
#End Region
End Class
