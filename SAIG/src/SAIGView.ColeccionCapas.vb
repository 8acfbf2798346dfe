' Loads a grid layer's saved record from an open binary file and keeps ordered collections of map
' layers and grids for the view. Grilla.Open reads the grid's file name, opens it as an AME or GRD
' object, then reads the grid's settings, palette and isoline data in a fixed sequence, so the
' file position must sit at the start of that record. ColeccionCapas stores layers in an array and
' writes each layer's slot into its VarCapaId, while a Shared OrdenRedib array lists those slots
' in drawing order, bottom first. Adding, removing, reordering, saving and loading all keep the
' two arrays in step. ColeccionGrillas repeats the same array handling for grids without a drawing
' order, and in both collections Count is the upper bound, -1 when empty, so loops run from 0 To
' Count.
Partial Public Class SAIGView
    Inherits System.Windows.Forms.UserControl

    Partial Public Class Grilla

        Public Delegate Sub AvanceEventHandler(ByVal Valor As Single)

        '||****************************************************************************************||
        '|| ESTE SE UTILIZA PARA ABRIR TANTO GRILLAS GRD COMO AME                                    ||
        '|| EL PUNTERO DEL ARCHIVO DEBE ESTAR AL INICIO DEL REGISTRO DONDE LA CAPA GUARDÓ EL NOMBRE ||
        '|| DEL ARCHIVO DE LA GRILLA                                                                ||
        '||****************************************************************************************||
        Protected Friend Function Open(ByVal Archivo As Integer) As Boolean

            ' Reads one grid record in this order: the grid file name, then names, display
            ' settings, scenario values, palette, isoline layer and the record's start and end
            ' positions. That sequence is the record layout, so moving or dropping a read shifts
            ' every later field. Returns True only when every read succeeds; an unknown extension,
            ' a grid file that cannot be opened or a failed read returns False.
            Dim Escenario As Integer
            ' Set when the grid file cannot be located, so the Catch below skips its warning box
            ' for a grid already known to be missing.
            Dim Error1 As Boolean = False

            ' Remembers where the record started; on success it is replaced by the start position
            ' stored near the end of the record.
            IniArch = FileSystem.Seek(Archivo)

            ArcGrilla = LeerSTR(Archivo)
            ' Any grid object from an earlier load is closed and released before a new one is
            ' created.
            If Not IsNothing(ObjVis) Then
                Call ObjVis.Close()
                Call ObjVis.Dispose()
                ObjVis = Nothing
            End If

            ' BuscarFile turns the stored name into the path to use; an empty result is treated as
            ' a missing grid.
            ArcGrilla = BuscarFile(ArcGrilla)

            Call EnviarMensaje(My.Resources.ContRes.ContSAIGTxt41 & NombreFILE(ArcGrilla))

            ' With no file, all grid objects are cleared; Error1 keeps the later Catch from
            ' showing its warning.
            If ArcGrilla = "" Then
                Error1 = True
                If Not IsNothing(ObjVis) Then
                    Call ObjVis.Dispose()
                End If
                ObjVis = Nothing
                Ame = Nothing
                Grd = Nothing
            Else
                ' The extension, compared without regard to case, picks the reader: AME builds
                ' clsAMEFile, GRD builds clsGRDFile, and both are also kept in ObjVis so later
                ' code uses one reference. Any other extension returns False before the rest of
                ' the record is read.
                If UCase(NombreEXT(ArcGrilla)) = "AME" Then
                    Ame = New clsAMEFile
                    ObjVis = Ame
                ElseIf UCase(NombreEXT(ArcGrilla)) = "GRD" Then
                    Grd = New clsGRDFile
                    ObjVis = Grd
                Else
                    Return False
                End If
                ' If opening or pointing at the first data fails, the partly opened object is
                ' closed, disposed and dropped before returning False.
                Try
                    Call ObjVis.Open(ArcGrilla)
                    Call ObjVis.ApuntarDatos(0, 0, 0)
                Catch ex As Exception
                    Call ObjVis.Close()
                    Call ObjVis.Dispose()
                    ObjVis = Nothing
                    Return False
                End Try
            End If

            ' Text fields come first, then the fixed-size display values; the declared type of
            ' each target decides how many bytes FileGet consumes.
            Try
                Call LeerSTR(Archivo, GriNam)
                Call LeerSTR(Archivo, GriDes)
                Call LeerSTR(Archivo, VarGrillaId)
                Call LeerSTR(Archivo, DirUbi)
                Call LeerSTR(Archivo, Tag)
                Call LeerSTR(Archivo, Unidades)

                Call FileGet(Archivo, Vis)
                Call FileGet(Archivo, NivPon)
                Call FileGet(Archivo, NivRef)
                Call FileGet(Archivo, NumDX)
                Call FileGet(Archivo, NumDY)
                Call FileGet(Archivo, VistaRef)

                Call FileGet(Archivo, RiesgoSel)
                Call LeerSTR(Archivo, VulAsoc)
                ' An empty associated file name is kept as is; only a non-empty one is resolved
                ' through BuscarFile.
                If VulAsoc <> "" Then
                    VulAsoc = BuscarFile(VulAsoc)
                End If

                ' Three consecutive integers share the Escenario variable and are copied into the
                ' grid object's Escenario, Intensidad and Momento in that order.
                Call FileGet(Archivo, Escenario)
                ObjVis.Escenario = Escenario
                Call FileGet(Archivo, Escenario)
                ObjVis.Intensidad = Escenario
                Call FileGet(Archivo, Escenario)
                ObjVis.Momento = Escenario

                ' The palette is linked to this grid both before and after its Open, so the link
                ' is in place while it loads and still holds afterwards.
                GrillPal.GrillaAsociada = Me
                GrillPal.Open(Archivo)
                GrillPal.GrillaAsociada = Me

                ' The isoline layer is read next and detached from any shape; the palette then
                ' takes the grid's name.
                Call FileGet(Archivo, PasIso)
                Call CapIso.Open(Archivo)
                CapIso.ShapeAsoc = Nothing
                GrillPal.Nombre = GriNam

                ' The stored start and end positions close the record; the start value overwrites
                ' the Seek position taken at entry.
                Call FileGet(Archivo, IniArch)
                Call FileGet(Archivo, FinArch)
            Catch
                ' Only grids whose file was found get the warning box.
                If Error1 = False Then
                    Call MsgBox(FormatStr(My.Resources.ContRes.ContSAIGTxt42 & NomDirCorto(GriNam, 20) & My.Resources.ContRes.ContSAIGTxt43, 50), _
                        MsgBoxStyle.Exclamation)
                End If
                Return False
            End Try

            Return True

        End Function

        ''' <summary>
        ''' Closes the open grid file, drops the AME and GRD references, disposes the palette and
        ''' releases Datos, MatCOL and CelCAM.
        ''' </summary>
        Public Sub Dispose()

            If Not IsNothing(ObjVis) Then
                Call ObjVis.Close()
            End If
            ObjVis = Nothing
            Ame = Nothing
            Grd = Nothing

            Call GrillPal.Dispose()

            Datos = Nothing
            MatCOL = Nothing
            CelCAM = Nothing

        End Sub

        ''' <summary>
        ''' Any palette configuration change recalculates the grid and redraws the whole view
        ''' through the shared SAIGView.Redibujar.
        ''' </summary>
        Private Sub GrillPal_CambioConf() Handles GrillPal.CambioConf

            Call Recalcular()
            Call SAIGView.Redibujar(True, True, True)

        End Sub

    End Class

    ''' <summary>
    ''' Layers kept by slot, with each layer's VarCapaId equal to its slot; OrdenRedib holds the
    ''' same slot numbers in drawing order, first drawn at the bottom and last drawn on top.
    ''' </summary>
    Public Class ColeccionCapas

        Protected ACapas As Capa() = New Capa(-1) {}
        ''' <summary>
        ''' Shared, so every ColeccionCapas instance reads and writes the same drawing order; its
        ''' length is expected to match ACapas.
        ''' </summary>
        Protected Friend Shared OrdenRedib As Integer()

        ''' <summary>
        ''' Returns the upper bound, not the number of items: 3 layers give 2, and an empty or
        ''' Nothing array gives -1.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                If Not ACapas Is Nothing Then
                    Return ACapas.Length - 1
                Else
                    Return -1
                End If
            End Get
        End Property

        ''' <summary>
        ''' Rejects Nothing and layers that are not loaded with -1; otherwise appends the layer,
        ''' sets its VarCapaId to the new slot and puts it on top of the drawing order. With 2
        ''' layers present, Ub is 1, the layer lands in slot 2, OrdenRedib(2) becomes 2 and 2 is
        ''' returned.
        ''' </summary>
        Public Function Add(ByVal Cap As Capa) As Integer

            Dim Ub As Integer

            If Cap Is Nothing Then
                Return -1
            ElseIf Not Cap.Cargado Then
                Return -1
            ElseIf ACapas Is Nothing Then
                ReDim ACapas(0)
                ReDim OrdenRedib(0)
                ACapas(0) = Cap
                ACapas(0).VarCapaId = 0
                OrdenRedib(0) = 0
            Else
                Ub = ACapas.GetUpperBound(0)
                ReDim Preserve ACapas(Ub + 1), OrdenRedib(Ub + 1)
                ACapas(Ub + 1) = Cap
                OrdenRedib(Ub + 1) = UBound(OrdenRedib)
                ACapas(Ub + 1).VarCapaId = Ub + 1
            End If

            Return Count

        End Function

        ''' <summary>
        ''' Drops all layer references without disposing them; OrdenRedib is left as it is.
        ''' </summary>
        Public Sub Clear()

            If Not IsNothing(ACapas) Then
                Array.Clear(ACapas, 0, ACapas.Length)
                ACapas = Nothing
            End If

        End Sub

        ''' <summary>
        ''' Matches by reference, not by value.
        ''' </summary>
        Public Function Contains(ByVal Cap As Capa) As Boolean

            Dim Linea As Capa

            If ACapas Is Nothing Then Return False
            For Each Linea In ACapas
                If Linea Is Cap Then Return True
            Next

            Return False

        End Function

        ''' <summary>
        ''' Replaces the layer array with Total + 1 empty slots; because it is set to Nothing first,
        ''' Preserve keeps nothing, and OrdenRedib is not touched.
        ''' </summary>
        Public Sub DimLineas(ByVal Total As Long)

            ACapas = Nothing
            ReDim Preserve ACapas(Total)

        End Sub

        ''' <summary>
        ''' Negative indexes give Nothing; other indexes go straight to the array, so a slot past
        ''' the end raises an exception from GetValue.
        ''' </summary>
        Default Public Property Item(ByVal Index As Integer) As Capa
            Get
                If Index < 0 Then
                    Return Nothing
                Else
                    Return CType(ACapas.GetValue(Index), Capa)
                End If
            End Get
            Set(ByVal Value As Capa)
                ACapas.SetValue(Value, Index)
            End Set
        End Property

        ''' <summary>
        ''' The getter matches Nombre ignoring case and returns the first hit or Nothing; the setter
        ''' instead matches ID exactly and replaces only the first match, doing nothing when none
        ''' matches.
        ''' </summary>
        Default Public Property Item(ByVal IDBusca As String) As Capa
            Get
                Dim I As Integer

                If Not IsNothing(ACapas) Then
                    For I = 0 To ACapas.Length - 1
                        If LCase(ACapas(I).Nombre) = LCase(IDBusca) Then
                            Return ACapas(I)
                        End If
                    Next
                End If
                Return Nothing
            End Get
            Set(ByVal Value As Capa)
                Dim I As Integer

                If Not IsNothing(ACapas) Then
                    For I = 0 To ACapas.Length - 1
                        If ACapas(I).ID = IDBusca Then
                            ACapas(I) = Value
                            Exit For
                        End If
                    Next
                End If
            End Set
        End Property

        ''' <summary>
        ''' Finds the layer by reference, disposes it, closes the gap by moving later layers down
        ''' one slot and renumbering their VarCapaId, then removes its entry from OrdenRedib and
        ''' shrinks both arrays by one. A layer not in the collection leaves everything unchanged.
        ''' </summary>
        Public Sub Remove(ByRef Value As Capa)

            Dim I As Integer
            Dim CapDestr As Integer = -1
            Dim EnOrden As Boolean

            If IsNothing(ACapas) Then Exit Sub
            If IsNothing(Value) Then Exit Sub

            For I = 0 To ACapas.Length - 1
                If ACapas(I) Is Value Then
                    CapDestr = I
                    Exit For
                End If
            Next

            If CapDestr < 0 Then Exit Sub

            ACapas(CapDestr).Dispose()
            ACapas(CapDestr) = Nothing

            For I = CapDestr To ACapas.Length - 2
                ACapas(I) = ACapas(I + 1)
                ACapas(I).VarCapaId = I
            Next
            ACapas(ACapas.Length - 1) = Nothing

            ' The first pass deletes the removed slot number by shifting every entry after it one
            ' place left; the second lowers slot numbers above the removed one, because those
            ' layers moved down. Example: order {2,0,1} removing slot 0 gives {2,1,1}, then
            ' {1,0,1}, then {1,0} after the shrink.
            EnOrden = False
            For I = 0 To ACapas.Length - 2
                If OrdenRedib(I) = CapDestr Then
                    EnOrden = True
                End If
                If EnOrden Then
                    OrdenRedib(I) = OrdenRedib(I + 1)
                End If
            Next
            For I = 0 To ACapas.Length - 2
                If OrdenRedib(I) > CapDestr Then
                    OrdenRedib(I) = OrdenRedib(I) - 1
                End If
            Next

            ' Removing the only layer leaves both arrays as Nothing, which Count reports as -1 and
            ' Add rebuilds.
            If ACapas.Length - 2 >= 0 Then
                ReDim Preserve ACapas(ACapas.Length - 2)
                ReDim Preserve OrdenRedib(OrdenRedib.Length - 2)
            Else
                ACapas = Nothing
                OrdenRedib = Nothing
            End If

        End Sub

        ''' <summary>
        ''' Same steps as Remove but by position; negative or out-of-range indexes and an empty
        ''' collection are ignored.
        ''' </summary>
        Public Sub RemoveAt(ByVal Index As Integer)

            Dim I As Integer
            Dim EnOrden As Boolean

            If IsNothing(ACapas) Then Exit Sub
            If Index < 0 Then Exit Sub
            If Index > ACapas.Length - 1 Then Exit Sub

            ACapas(Index).Dispose()
            ACapas(Index) = Nothing

            For I = Index To ACapas.Length - 2
                ACapas(I) = ACapas(I + 1)
                ACapas(I).VarCapaId = I
            Next
            ACapas(ACapas.Length - 1) = Nothing

            EnOrden = False
            For I = 0 To ACapas.Length - 2
                If OrdenRedib(I) = Index Then
                    EnOrden = True
                End If
                If EnOrden Then
                    OrdenRedib(I) = OrdenRedib(I + 1)
                End If
            Next
            For I = 0 To ACapas.Length - 2
                If OrdenRedib(I) > Index Then
                    OrdenRedib(I) = OrdenRedib(I) - 1
                End If
            Next

            If ACapas.Length - 2 >= 0 Then
                ReDim Preserve ACapas(ACapas.Length - 2)
                ReDim Preserve OrdenRedib(OrdenRedib.Length - 2)
            Else
                ACapas = Nothing
                OrdenRedib = Nothing
            End If

        End Sub

        ''' <summary>
        ''' Sizes both arrays to Total + 1 slots, keeping existing layers when Conservar is True,
        ''' and in either case resets the drawing order to identity: Total of 2 gives {0,1,2}. Open
        ''' relies on both arrays already having the saved layer count.
        ''' </summary>
        Protected Friend Sub Dimensionar(ByVal Total As Long, Optional ByVal Conservar As Boolean = False)

            Dim I As Integer

            If Conservar Then
                ReDim Preserve ACapas(Total), OrdenRedib(Total)
            Else
                ACapas = Nothing
                OrdenRedib = Nothing
                ReDim ACapas(Total), OrdenRedib(Total)
            End If

            For I = 0 To Total
                OrdenRedib(I) = I
            Next

        End Sub

        ''' <summary>
        ''' Draws layers in OrdenRedib order, so later entries paint over earlier ones, with wait
        ''' cursors shown meanwhile; drawing stops early when CancelRedraw is set or Escape is held,
        ''' and the cursors are restored either way.
        ''' </summary>
        Public Sub Redibujar()

            Dim I As Long = 0
            Dim CursorOrig As Cursor

            ControlBase.Cursor = Cursors.WaitCursor

            ' AreaPlano's own cursor is saved and put back, while ControlBase and the current
            ' cursor return to the default.
            CursorOrig = AreaPlano.Cursor
            AreaPlano.Cursor = Cursors.WaitCursor
            Cursor.Current = Cursors.WaitCursor

            For I = 0 To Count
                ' Skips positions beyond the drawing order when it is shorter than the layer list;
                ' CronosActual is called after each drawn layer.
                If I <= OrdenRedib.Length - 1 Then
                    Call ACapas(OrdenRedib(I)).Redibujar()
                    CronosActual(True)
                End If
                If CancelRedraw = True Then Exit For
                If KeyStatus(Keys.Escape) Then
                    Exit For
                End If
            Next

            ControlBase.Cursor = Cursors.Default

            AreaPlano.Cursor = CursorOrig
            Cursor.Current = Cursors.Default

        End Sub

        ''' <summary>
        ''' Swaps the bottom entry of the drawing order with entry IndiceCapa of that order, exiting
        ''' when the bottom entry already equals IndiceCapa; all other entries keep their places.
        ''' </summary>
        Public Sub AlFondo(ByVal IndiceCapa As Integer)

            Dim Temp As Integer

            If OrdenRedib(0) = IndiceCapa Then
                'Si la capa ya está en el fondo
                Exit Sub
            Else
                Temp = OrdenRedib(0)
                OrdenRedib(0) = OrdenRedib(IndiceCapa)
                OrdenRedib(IndiceCapa) = Temp
            End If

        End Sub

        ''' <summary>
        ''' Moves the given layer to the bottom while keeping the others' relative order: finds its
        ''' slot, then its place in OrdenRedib, shifts the entries below it up one and writes the
        ''' slot at position 0. Example: order {2,0,1} with the layer in slot 1 gives {1,2,0}.
        ''' </summary>
        Public Sub AlFondo(ByVal SupCapa As Capa)

            Dim Ind1 As Integer
            Dim Ind2 As Integer
            Dim IndOrden As Integer

            For Ind1 = 0 To Count
                If ACapas(Ind1) Is SupCapa Then Exit For
            Next

            ' The search loop leaves Ind1 at Count + 1 when the layer is not found, which ends the
            ' call without changes.
            If Ind1 > Count Then Exit Sub

            For Ind2 = 0 To UBound(OrdenRedib)
                If Ind1 = OrdenRedib(Ind2) Then Exit For
            Next

            For IndOrden = Ind2 To 1 Step -1
                OrdenRedib(IndOrden) = OrdenRedib(IndOrden - 1)
            Next
            OrdenRedib(0) = Ind1

        End Sub

        ''' <summary>
        ''' Swaps the top entry of the drawing order with entry IndiceCapa; nothing changes when the
        ''' top already equals IndiceCapa.
        ''' </summary>
        Public Sub AlFrente(ByVal IndiceCapa As Integer)

            Dim Temp As Integer

            If OrdenRedib(UBound(OrdenRedib)) = IndiceCapa Then
                'Si la capa ya está en el frente
                Exit Sub
            Else
                Temp = OrdenRedib(UBound(OrdenRedib))
                OrdenRedib(UBound(OrdenRedib)) = OrdenRedib(IndiceCapa)
                OrdenRedib(IndiceCapa) = Temp
            End If

        End Sub

        ''' <summary>
        ''' Moves the given layer to the top, shifting the entries above it down one place: order
        ''' {2,0,1} with the layer in slot 2 gives {0,1,2}. A layer not in the collection returns
        ''' without changes.
        ''' </summary>
        Public Sub AlFrente(ByVal SupCapa As Capa)

            Dim Ind1 As Integer
            Dim Ind2 As Integer
            Dim IndOrden As Integer

            For Ind1 = 0 To Count
                If ACapas(Ind1) Is SupCapa Then Exit For
            Next

            If Ind1 > Count Then Exit Sub

            For Ind2 = 0 To UBound(OrdenRedib)
                If Ind1 = OrdenRedib(Ind2) Then Exit For
            Next

            For IndOrden = Ind2 To UBound(OrdenRedib) - 1
                OrdenRedib(IndOrden) = OrdenRedib(IndOrden + 1)
            Next
            OrdenRedib(UBound(OrdenRedib)) = Ind1

        End Sub

        ''' <summary>
        ''' Scans all slots without stopping, so it returns the last slot holding the layer, or -1
        ''' when none does.
        ''' </summary>
        Public Function IndexOf(ByVal CapBus As Capa) As Integer

            Dim I As Integer
            Dim Indice As Integer = -1

            For I = 0 To Count
                If ACapas(I) Is CapBus Then Indice = I
            Next

            Return Indice

        End Function

        ''' <summary>
        ''' Disposes every stored layer and drops the array; OrdenRedib is left unchanged.
        ''' </summary>
        Public Sub Dispose()

            Dim I As Integer

            For I = 0 To Count
                If Not IsNothing(ACapas(I)) Then
                    ACapas(I).Dispose()
                End If
            Next

            ACapas = Nothing

        End Sub

        ''' <summary>
        ''' Forwards ConfOBJETOS to every layer in slot order.
        ''' </summary>
        Public Sub ConfObjetos()

            Dim I As Integer

            For I = 0 To Count
                ACapas(I).ConfOBJETOS()
            Next

        End Sub

        ''' <summary>
        ''' Writes the drawing order first, then each layer's own record in slot order, announcing
        ''' each by name and reporting one progress step per layer; Open reads back in the same
        ''' sequence.
        ''' </summary>
        Protected Friend Overloads Sub Save(ByVal Archivo As Integer)

            Dim I As Integer

            FilePut(Archivo, OrdenRedib)
            For I = 0 To Count
                Call EnviarMensaje(My.Resources.ContRes.ContSAIGTxt44 & ACapas(I).Nombre)
                ACapas(I).Save(Archivo)
                Call EnviarAvance(1!)
            Next

        End Sub

        ''' <summary>
        ''' Reads the drawing order into the already sized OrdenRedib, then loads a new layer into
        ''' each slot. Each layer after the first starts 8 bytes past the previous layer's stored
        ''' end, so an end of 1000 makes the next read seek to 1008 unless the file is already
        ''' there, and a stored end of 0 stops loading. A layer whose Open fails is still kept and
        ''' its positions go to PosArchivos. Returns True only when every slot was reached.
        ''' </summary>
        Protected Friend Overloads Function Open(ByVal Archivo As Integer) As Boolean

            Dim NumCapa As Integer
            Dim PosIniNxt As Integer

            FileGet(Archivo, OrdenRedib)
            For NumCapa = 0 To Count
                ACapas(NumCapa) = New Capa
                If NumCapa > 0 Then
                    PosIniNxt = ACapas(NumCapa - 1).PosFinArc + 8
                    If ACapas(NumCapa - 1).PosFinArc = 0 Then
                        Exit For
                    ElseIf Seek(Archivo) <> PosIniNxt Then
                        Seek(Archivo, PosIniNxt)
                    End If
                End If
                If Not ACapas(NumCapa).Open(Archivo) Then
                    Call PosArchivos(TipoDato.CapaVect, NumCapa, ACapas(NumCapa).PosIniArc, ACapas(NumCapa).PosFinArc)
                End If
                ACapas(NumCapa).VarCapaId = NumCapa
                Call EnviarAvance(1!)
            Next
            ' When loading stopped early, the layer array is cut to the slots loaded and the
            ' drawing order keeps only slot numbers below NumCapa in their saved order: 4 slots
            ' with order {3,0,2,1} stopping at slot 2 becomes {0,1}.
            If NumCapa <= Count Then
                ReDim Preserve ACapas(NumCapa - 1)
                Dim PosOrden As Integer = 0
                Dim IndOrden As Integer
                For IndOrden = 0 To UBound(OrdenRedib)
                    If OrdenRedib(IndOrden) < NumCapa Then
                        OrdenRedib(PosOrden) = OrdenRedib(IndOrden)
                        PosOrden += 1
                    End If
                Next
                ReDim Preserve OrdenRedib(PosOrden - 1)
                Return False
            Else
                Return True
            End If

        End Function

    End Class

    Partial Public Class ColeccionGrillas

        ''' <summary>
        ''' Grids by slot, with each grid's VarGrillaId kept equal to its slot; there is no drawing
        ''' order, and Count again returns the upper bound.
        ''' </summary>
        Protected AGrillas As Grilla() = New Grilla(-1) {}

        Public ReadOnly Property Count() As Integer
            Get
                If Not AGrillas Is Nothing Then
                    Return AGrillas.Length - 1
                Else
                    Return -1
                End If
            End Get
        End Property

        ''' <summary>
        ''' Appends without checking for Nothing or load state, sets VarGrillaId to the new slot and
        ''' returns that slot.
        ''' </summary>
        Public Function Add(ByVal Grid As Grilla) As Integer

            Dim Ub As Integer

            If AGrillas Is Nothing Then
                ReDim AGrillas(0)
                AGrillas(0) = Grid
                AGrillas(0).VarGrillaId = 0
            Else
                Ub = AGrillas.GetUpperBound(0)
                ReDim Preserve AGrillas(Ub + 1)
                AGrillas(Ub + 1) = Grid
                AGrillas(Ub + 1).VarGrillaId = Ub + 1
            End If

            Return Count

        End Function

        ''' <summary>
        ''' Drops references without disposing the grids.
        ''' </summary>
        Public Sub Clear()

            If Not IsNothing(AGrillas) Then
                Array.Clear(AGrillas, 0, AGrillas.Length)
                AGrillas = Nothing
            End If

        End Sub

        Public Function Contains(ByVal Grid As Grilla) As Boolean

            Dim Linea As Grilla

            If AGrillas Is Nothing Then Return False
            For Each Linea In AGrillas
                If Linea Is Grid Then Return True
            Next

            Return False

        End Function

        ''' <summary>
        ''' Indexes above Count give Nothing, so every non-negative index does when the array is
        ''' Nothing or empty; the setter writes without a check.
        ''' </summary>
        Default Public Property Item(ByVal Index As Integer) As Grilla
            Get
                If Index > Count Then Return Nothing
                Return CType(AGrillas.GetValue(Index), Grilla)
            End Get
            Set(ByVal Value As Grilla)
                AGrillas.SetValue(Value, Index)
            End Set
        End Property

        ''' <summary>
        ''' Looks grids up by their integer ID rather than by slot; the getter returns the first
        ''' match or Nothing, the setter replaces the first match and ignores an unknown ID.
        ''' </summary>
        Public Property ItemID(ByVal IDBusca As Integer) As Grilla
            Get
                Dim I As Integer

                If Not IsNothing(AGrillas) Then
                    For I = 0 To AGrillas.Length - 1
                        If AGrillas(I).ID = IDBusca Then
                            Return AGrillas(I)
                        End If
                    Next
                End If
                Return Nothing
            End Get
            Set(ByVal Value As Grilla)
                Dim I As Integer

                If Not IsNothing(AGrillas) Then
                    For I = 0 To AGrillas.Length - 1
                        If AGrillas(I).ID = IDBusca Then
                            AGrillas(I) = Value
                            Exit For
                        End If
                    Next
                End If
            End Set
        End Property

        ''' <summary>
        ''' Works like the layer Remove but also sets the caller's variable to Nothing through
        ''' ByRef, and has no drawing order to update.
        ''' </summary>
        Public Sub Remove(ByRef Value As Grilla)

            Dim I As Integer
            Dim GridDestr As Integer = -1

            If IsNothing(AGrillas) Then Exit Sub
            If IsNothing(Value) Then Exit Sub

            For I = 0 To AGrillas.Length - 1
                If AGrillas(I) Is Value Then
                    GridDestr = I
                    Exit For
                End If
            Next

            If GridDestr < 0 Then Exit Sub

            AGrillas(GridDestr).Dispose()
            AGrillas(GridDestr) = Nothing
            Value = Nothing

            For I = GridDestr To AGrillas.Length - 2
                AGrillas(I) = AGrillas(I + 1)
                AGrillas(I).VarGrillaId = I
            Next
            AGrillas(AGrillas.Length - 1) = Nothing

            If AGrillas.Length - 2 >= 0 Then
                ReDim Preserve AGrillas(AGrillas.Length - 2)
            Else
                AGrillas = Nothing
            End If

        End Sub

        ''' <summary>
        ''' Removes by position after disposing the grid, moving later grids down and renumbering
        ''' VarGrillaId; invalid indexes are ignored and removing the last grid leaves the array
        ''' Nothing.
        ''' </summary>
        Public Sub RemoveAt(ByVal Index As Integer)

            Dim I As Integer

            If IsNothing(AGrillas) Then Exit Sub
            If Index < 0 Then Exit Sub
            If Index > AGrillas.Length - 1 Then Exit Sub

            AGrillas(Index).Dispose()
            AGrillas(Index) = Nothing

            For I = Index To AGrillas.Length - 2
                AGrillas(I) = AGrillas(I + 1)
                AGrillas(I).VarGrillaId = I
            Next
            AGrillas(AGrillas.Length - 1) = Nothing

            If AGrillas.Length - 2 >= 0 Then
                ReDim Preserve AGrillas(AGrillas.Length - 2)
            Else
                AGrillas = Nothing
            End If

        End Sub

    End Class

End Class
