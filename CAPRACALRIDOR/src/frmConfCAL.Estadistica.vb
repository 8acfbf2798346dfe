Imports System.Data.OleDb

Imports SAIG

Partial Public Class frmConfCAL
    Inherits System.Windows.Forms.Form

    '**************** EVENTOS DE LOS CONTROLES DE ESTA FORMA ****************
    Private Sub btVerLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btVerLog.Click
        Dim MiProces As New Process
        ' The run log sits next to the project file, with the same root name and a .log extension.
        ' If it is missing, the button does nothing.
        Dim ArchLOGRES As String = SAIG.modManFiles.NombreRAIZ(Proyecto.Archivo) & ".log"
        If Not My.Computer.FileSystem.FileExists(ArchLOGRES) Then Exit Sub
        WinOcupada()
        Try
            Process.Start(ArchLOGRES)
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt28 '"Archivo abierto satisfactoriamente."
        Catch ex As Exception
            MsgBox(SAIG.modManFiles.FormatStr(ex.Message, 50), MsgBoxStyle.Critical)
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt29 '"Ocurrio un error al tratar de abrir el archivo."
        End Try
        MiProces.Dispose()
        WinLibre()
    End Sub

    Private Sub btResLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btResLog.Click
        CrearLog()
        FormateaVisual()
    End Sub

    Private Sub btGuaIma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btGuaIma.Click
        Dim isSalvar, TipArch, NFile As String, nflag As Integer
        Dim ex As Exception
        'Rutina para generar archivos a partir de las tablas copiadas usando salvar grafico(imagen) y salvar Datos (archivo texto)
        FrmPrin.sfdSaveFile.FileName = ""
        FrmPrin.sfdSaveFile.ValidateNames = True
        FrmPrin.sfdSaveFile.CheckFileExists = False
        FrmPrin.sfdSaveFile.CheckPathExists = True
        FrmPrin.sfdSaveFile.Title = My.Resources.ModVentanas.ConPlayTxt30 '"Guardar informacion como"
        FrmPrin.sfdSaveFile.Filter = My.Resources.ModVentanas.ConPlayTxt31 '"Imagen(*.jpg)|*.jpg|Archivo de Texto(*.txt)|*.txt|Archivo Separado por Comas(*.csv)|*.csv|Archivo ESRI(*.shp)|*.shp|Archivo ESRI(*.vpf)|*.vpf|Todos los archivo (*.*)|*.*"
        nflag = FrmPrin.sfdSaveFile.ShowDialog

        'Si se decidio cancelar salir de la rutina
        If nflag <> Windows.Forms.DialogResult.OK Then Exit Sub
        'Determinar el nombre del archivo a salvar
        isSalvar = FrmPrin.sfdSaveFile.FileName
        'Extraer el tipo de archivo
        TipArch = Microsoft.VisualBasic.Mid(isSalvar, Microsoft.VisualBasic.Len(SAIG.modManFiles.NombreRAIZ(isSalvar)) + 2)

        If UCase(TipArch) = "JPG" Then
            ' This redraws the chart at double size with a larger font into FrmPrin.TempCopy and
            ' also places it on the clipboard. That redrawn image is what gets saved.
            btCopGrafEst_Click(Nothing, Nothing)
            'Salvar la imagen que se encuentra en   FrmPrin.TempCopy
            Try
                FrmPrin.TempCopy.Image.Save(isSalvar)
            Catch ex
                MsgBox(SAIG.modManFiles.FormatStr(My.Resources.ModVentanas.ConPlayTxt32 & vbCrLf & ex.Message, 50), MsgBoxStyle.Critical) '"No se pudo guardar la Imagen."
                FileClose(nflag)
                Exit Sub
            End Try
        Else
            ' The text goes through the clipboard, so saving data replaces whatever the user had
            ' copied.
            btCopDatEst_Click(Nothing, Nothing)
            NFile = Clipboard.GetDataObject.GetData("System.String", True)
            Try
                My.Computer.FileSystem.WriteAllText(isSalvar, NFile, False)
            Catch ex
                MsgBox(SAIG.modManFiles.FormatStr(My.Resources.ModVentanas.ConPlayTxt32 & vbCrLf & ex.Message, 50), MsgBoxStyle.Critical) '"No se pudo guardar el archivo."
                Exit Sub
            End Try
        End If
        lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt33 '"Archivo salvado satisfactoriamente."
    End Sub

    Private Sub btGrafPML_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btGrafPML.Click
        Dim ArchTota, ArchHuma, SalvName As String
        SalvName = NombreRAIZ(Proyecto.Archivo)
        ArchTota = SalvName & "_Total.res"
        ArchHuma = SalvName & "_Humana.res"
        ' Both the _Total and _Humana result files must exist before the PML graphs can open.
        If Not My.Computer.FileSystem.FileExists(ArchTota) Or Not My.Computer.FileSystem.FileExists(ArchHuma) Then
            MsgBox(SAIG.modManFiles.FormatStr(My.Resources.ModVentanas.ConPlayTxt34, 50), MsgBoxStyle.Exclamation) 'Falta algún archivo de resultados, por lo que no es posible grafical para generar las PLM."
            Exit Sub
        End If

        If frmResultados.Inicia(SalvName) Then
            frmResultados.Show(Me)
        End If
    End Sub

    '*****************************************************

    Private Sub cbArcResul_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbArcResul.SelectedIndexChanged
        Dim SQLComa As OleDb.OleDbDataReader
        Dim OLECon As OleDb.OleDbConnection
        Dim SQLComan As OleDb.OleDbCommand
        Dim ICap As Integer
        Dim BaseShape As String
        '*************************************************************
        'Primero ponemos invisible el panel de validacion
        gbComVisual.Enabled = False
        gbFigura.Enabled = False
        'Ponemos invisible el combo de seleccion del analisis
        cbDatAnal.Enabled = False

        'Inicializamos el panel
        tbMax.Text = ""
        tbMin.Text = ""
        tbProm.Text = ""
        tbDesSt.Text = ""
        cbValProm.Text = ""
        BorrarImagen(pbGrafEst.Image)
        pbGrafEst.Refresh()
        'Verificamos si hay un elemento seleccionado
        If cbArcResul.SelectedIndex < 0 Then Exit Sub
        WinOcupada()

        lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt35 '"Inicializando informacion."
        'Para este archivo de resultados pueden existir dos escenarios:
        '1. Que provenga de la capa ligada directamente a este: BaseMapa = TRUE
        '2. Que por alguna razon se ha borrado la capa por alguna mala manipulación: BaseMapa = FALSE
        'Asumiremos que el archivo es derivado del mapa base, para relacionar el archivo
        'mapa con el archivo de resultados, relacion 1 a 1.
        BaseResul = ArcSal(cbArcResul.SelectedIndex)
        BaseORG = SAIG.modManFiles.NombreRAIZ(SAIG.modManFiles.NombreFILE(BaseResul))
        'Inicializamos esta capa
        CapaBASE = Nothing
        BaseMapa = False
        'Buscamos la capa con la que se asocia directamente
        For ICap = 0 To SAIGView.Capas.Count
            With SAIGView.Capas.Item(ICap) 'Determinamos las capa vector activa
                If .Infraestructura And .SelRiesgo Then
                    BaseShape = .ShapeAsoc.Archivo
                    'Condicion Nueva, Aunque la tabla este de alguna forma asociada a la capa
                    If UCase(BaseResul) = UCase(BaseShape) Then
                        BaseMapa = True
                    End If
                    'Para que coincida la raiz del nombre debe ser una ocurrencia
                    'y pasar todo a mayusculas cuando verificamos la contencion
                    BaseShape = SAIG.modManFiles.NombreRAIZ(SAIG.modManFiles.NombreFILE(BaseShape))
                    ' The layer is linked when the results file name starts with the layer's file
                    ' name, ignoring case. For a layer "Zona", a table "Zona_riesgo" matches. The
                    ' first matching layer wins.
                    If InStr(BaseORG, BaseShape, CompareMethod.Text) = 1 Then
                        CapaBASE = SAIGView.Capas.Item(ICap)
                        Exit For
                    End If
                End If
            End With
        Next
        'Verificamos si existe el archivo base de resultados
        If Not My.Computer.FileSystem.FileExists(BaseResul) Or
           IsNothing(CapaBASE) Then
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt36 '"No se encontro algunos de los elementos necesarios, inicializacion de informacion fallida."
            Exit Sub
        End If
        ' From here on, BaseORG holds the full path. btRegen_Click looks for "_riesgo.dbf" or
        ' "_Escenario" in it, and btCopDatEst_Click prints it.
        BaseORG = BaseResul
        'Dependiendo de lo que se haya seleccionado, usamos los datos desde un mapa
        'o desde un archivo de datos, DBF.  Obtenemos los campos disponibles para generar
        'estilisticas sobre ellos.
        If BaseMapa Then
            ' The layer's own command is reused here, so this form never disposes of it. Only the
            ' connection opened for a loose DBF is closed below.
            SQLComan = CapaBASE.ShapeAsoc.RecordSQL
            SQLComan.CommandText = "SELECT * FROM [" & CapaBASE.ShapeAsoc.TablaNom & "]"
        Else
            BaseResul = NomSeguroDBF(BaseResul)
            SQLComan = New OleDb.OleDbCommand 'Hacemos una instancia del objeto SQL
            OLECon = New OleDb.OleDbConnection 'Hacemos una instancia de la conexion
            'Si el motor no se uso anteriormente, lo inicializamos
            BaseShape = """" & SAIG.modManFiles.NombreDIR(BaseResul) & """"
            BaseShape = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & BaseShape & ";" & "Extended Properties=dBASE IV;" & "User ID=Admin;Password= "
            OLECon.Close() 'En caso de que el _
            'objeto este abierto
            OLECon.ConnectionString = BaseShape 'Hacemos el vinculo al archivo
            OLECon.Open()

            SQLComan.Connection = OLECon
            SQLComan.CommandText = "SELECT * FROM [" & SAIG.modManFiles.NombreRAIZ(SAIG.modManFiles.NombreFILE(BaseResul)) & "]"
        End If
        'Ahora miramos que campos disponemos para hacer este analisis.
        cbDatAnal.Items.Clear()
        SQLComa = SQLComan.ExecuteReader() 'Lanzamos el analisis
        If SQLComa.Read() = True Then
            For ICap = 0 To SQLComa.FieldCount - 1
                'Condicion nueva adicionada.  Solo se adicionaran valores
                'numericos al combo de seleccion.  Podriamos adicionar un
                'comentario o algo similar para mostrar dentro de las PLM
                If (SQLComa.Item(ICap).GetType.IsValueType) And (UCase(SQLComa.GetName(ICap)) <> "OID") Then
                    cbDatAnal.Items.Add(SQLComa.GetName(ICap))
                End If
            Next
        End If
        SQLComa.Close()   'Cerramos el objeto que mantiene la PK

        modManFiles.AnchoCombo(cbDatAnal)
        If cbDatAnal.Items.Count > 0 Then
            cbDatAnal.Enabled = True
        Else
            cbDatAnal.Enabled = False
        End If

        If Not BaseMapa Then
            OLECon.Close() 'Cerramos la conexion
            SQLComan.Dispose() 'Destruimos el objeto SQL
            OLECon.Dispose() 'Destruimos el objeto de conexion
        End If
        SQLComa = Nothing 'Ponemos los valores de los _
        ' objetos en nothing por seguridad
        SQLComan = Nothing
        OLECon = Nothing

        'Al final se informa que la tarea se termino satisfactoriamente.
        lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt37 '"Parametros determinados adecuadamente."
        WinLibre()
    End Sub

    Private Sub cbDatAnal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDatAnal.SelectedIndexChanged
        Dim SQLComa As OleDb.OleDbDataReader
        Dim OLECon As OleDb.OleDbConnection
        Dim SQLComan As OleDb.OleDbCommand
        Dim NomCam, strConexion As String
        Dim CalcProm As Double
        '*************************************************************
        'Primero ponemos invisible el panel de validacion
        gbComVisual.Enabled = False
        gbFigura.Enabled = False

        'Inicializamos el panel
        tbMax.Text = ""
        tbMin.Text = ""
        tbProm.Text = ""
        tbDesSt.Text = ""
        cbValProm.Text = ""
        BorrarImagen(pbGrafEst.Image)
        pbGrafEst.Refresh()

        'Verificamos si hay un elemento seleccionado
        If cbDatAnal.SelectedIndex < 0 Then Exit Sub
        WinOcupada()

        lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt38 '"Determinando las caracteristicas estadisticas básicas."
        'Verificamos si existe el archivo base de resultados
        If Not My.Computer.FileSystem.FileExists(BaseResul) Then
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt36 '"No se encontro algunos de los elementos necesarios, inicializacion de informacion fallida."
            Exit Sub
        End If

        'Dependiendo de lo que se haya seleccionado, usamos los datos desde un mapa
        'o desde un archivo de datos, DBF.  Obtenemos los campos disponibles para generar
        'estilisticas sobre ellos.
        If BaseMapa Then
            SQLComan = CapaBASE.ShapeAsoc.RecordSQL
            NomCam = cbDatAnal.Items.Item(cbDatAnal.SelectedIndex)
            SQLComan.CommandText = "SELECT MAX([" & NomCam & "]) AS MAXIMO, " &
                                   "MIN([" & NomCam & "]) AS MINIMO, " &
                                   "SUM([" & NomCam & "]) AS SUMA, " &
                                   "VAR([" & NomCam & "]) AS VARIANZA, " &
                                   "COUNT([" & NomCam & "]) AS CONTAR " &
                                   "FROM [" & CapaBASE.ShapeAsoc.TablaNom & "]"
        Else
            SQLComan = New OleDb.OleDbCommand 'Hacemos una instancia del objeto SQL
            OLECon = New OleDb.OleDbConnection 'Hacemos una instancia de la conexion
            'Si el motor no se uso anteriormente, lo inicializamos
            strConexion = """" & SAIG.modManFiles.NombreDIR(BaseResul) & """"
            strConexion = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strConexion & ";" & "Extended Properties=dBASE IV;" & "User ID=Admin;Password= "
            OLECon.Close() 'En caso de que el _
            'objeto este abierto
            OLECon.ConnectionString = strConexion 'Hacemos el vinculo al archivo
            OLECon.Open()

            SQLComan.Connection = OLECon
            NomCam = cbDatAnal.Items.Item(cbDatAnal.SelectedIndex)
            SQLComan.CommandText = "SELECT MAX([" & NomCam & "]) AS MAXIMO, " &
                                   "MIN([" & NomCam & "]) AS MINIMO, " &
                                   "SUM([" & NomCam & "]) AS SUMA, " &
                                   "VAR([" & NomCam & "]) AS VARIANZA, " &
                                   "COUNT([" & NomCam & "]) AS CONTAR " &
                                   "FROM [" & SAIG.modManFiles.NombreRAIZ(SAIG.modManFiles.NombreFILE(BaseResul)) & "]"
        End If

        'Lanzamos el analisis para los datos
        SQLComa = SQLComan.ExecuteReader() 'Lanzamos el analisis
        If SQLComa.Read() = True Then
            MinDat = SQLComa.Item("MINIMO")
            MaxDat = SQLComa.Item("MAXIMO")
            tbMax.Text = Format(MaxDat, "0.00")
            tbMin.Text = MinDat
            tbDesSt.Text = Format(Math.Sqrt(SQLComa.Item("VARIANZA")), "0.00")
            If SQLComa.Item("CONTAR") > 0 Then
                NumDat = SQLComa.Item("CONTAR")
                ' COUNT and SUM skip nulls, so the mean covers non-null values only. With no
                ' values, the mean shows "-".
                CalcProm = SQLComa.Item("SUMA") / NumDat
                tbProm.Text = Format(CalcProm, "0.00")
            Else
                tbProm.Text = "-"
            End If
        End If
        SQLComa.Close()   'Cerramos el objeto que mantiene la PK

        'Dibujamos el vector de frecuencias acumuladas
        DibrGrafFrec(SQLComan) 'Por defecto siempre habilitamos el panel de validacion, los de comparacion
        If Not BaseMapa Then
            OLECon.Close() 'Cerramos la conexion
            SQLComan.Dispose() 'Destruimos el objeto SQL
            OLECon.Dispose() 'Destruimos el objeto de conexion
        End If
        SQLComa = Nothing 'Ponemos los valores de los _
        ' objetos en nothing por seguridad
        SQLComan = Nothing
        OLECon = Nothing

        'Al final se informa que la tarea se termino satisfactoriamente.
        gbComVisual.Enabled = True
        gbFigura.Enabled = True
        lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt39 '"Parametros estadisticos determinados adecuadamente."
        WinLibre()
    End Sub

    '*************************************************
    Private Sub DibrGrafFrec(Optional ByRef SQLComan As OleDb.OleDbCommand = Nothing)
        Dim OLECon As OleDb.OleDbConnection
        Dim SQLComa As OleDb.OleDbDataReader
        Dim isStrConex As String
        Dim HayComa As Boolean = False

        'Verificamos si hay datos que se mapearon antes de intentar mapear
        If NumDat = 0 Then Exit Sub

        'Si el objeto esta vacio tomar una decision sobre el flag de vinculo
        If IsNothing(SQLComan) Then HayComa = True
        lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt40 '"Generando grafica de frecuencias en el rango seleccionado."
        'Si se escogio el ajuste automatico de clases tener en cuentas los limites
        If cbAutoRango.Checked Then
            Dim nClases As Integer
            ' The class count is derived from the number of values, rounded to the nearest integer
            ' on assignment and kept within the spinner range. With 999 values, 1 + 3.3 *
            ' log10(1000) = 10.9, which gives 11 classes.
            nClases = 1 + 3.3 * Math.Log10(NumDat + 1)
            If nClases < 1 Then nClases = 1
            If nClases > nudNumClases.Maximum Then nClases = nudNumClases.Maximum
            nudNumClases.Value = nClases
        End If
        ' Row 0 holds each class's lower limit, row 1 its upper limit and row 2 the share of
        ' values in the class, with one column per class.
        ReDim Frecs(2, nudNumClases.Value - 1)
        'Determinamos cada uno de los rangos de tal suerte que podamos hacer un analisis
        'eficiente de los mismos.
        Dim LimMax As Double
        ' The range comes from the text boxes, not from MinDat and MaxDat, so edited limits are
        ' honoured. The maximum box holds its value rounded to two decimals (the last class is
        ' widened below), the minimum box the whole value, and both are parsed with the current
        ' culture.
        LimMax = tbMax.Text
        Dim LimMin As Double
        LimMin = tbMin.Text
        Dim AnchoClase As Double
        AnchoClase = (LimMax - LimMin) / nudNumClases.Value
        Dim CimIni As Double
        Dim NamCam As String
        CimIni = LimMin - 0.0000000001
        cbValProm.Items.Clear()
        For I As Integer = 0 To nudNumClases.Value - 1
            Frecs(0, I) = CimIni
            CimIni += AnchoClase
            Frecs(1, I) = CimIni
            Frecs(2, I) = 0
            cbValProm.Items.Add(Format((Frecs(0, I) + Frecs(1, I)) / 2, "0.00"))
        Next
        modManFiles.AnchoCombo(cbValProm)

        ' The class test is lower <= value < upper, so the field maximum lies on the last upper
        ' limit and would be left out. Raising that limit by its magnitude keeps it in the last
        ' class, also for a negative maximum. With minimum 0, maximum 10 and 5 classes, the last
        ' class runs from about 8 to 20 instead of 8 to 10.
        Frecs(1, nudNumClases.Value - 1) = CimIni + Math.Abs(CimIni)

        'Hacemos los analisis acumulados por cada una de las clases.
        If HayComa Then
            If BaseMapa Then
                SQLComan = CapaBASE.ShapeAsoc.RecordSQL
            Else
                SQLComan = New OleDb.OleDbCommand 'Hacemos una instancia del objeto SQL
                OLECon = New OleDb.OleDbConnection 'Hacemos una instancia de la conexion
                isStrConex = """" & SAIG.modManFiles.NombreDIR(BaseResul) & """"
                isStrConex = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & isStrConex & ";" & "Extended Properties=dBASE IV;" & "User ID=Admin;Password= "
                OLECon.Close() 'En caso de que el _
                'objeto este abierto
                OLECon.ConnectionString = isStrConex 'Hacemos el vinculo al archivo
                OLECon.Open()

                SQLComan.Connection = OLECon
            End If
        End If
        Dim NomTab As String
        NamCam = cbDatAnal.Items.Item(cbDatAnal.SelectedIndex)
        For I As Integer = 0 To nudNumClases.Value - 1
            If BaseMapa Then
                NomTab = SAIG.modManFiles.NombreRAIZ(SAIG.modManFiles.NombreFILE(CapaBASE.ShapeAsoc.TablaNom))
            Else
                NomTab = SAIG.modManFiles.NombreRAIZ(SAIG.modManFiles.NombreFILE(BaseResul))
            End If
            SQLComan.CommandText = "SELECT COUNT([" & NamCam & "]) AS CONTAR" &
                                   " FROM [" & NomTab & "]" &
                                   "WHERE ([" & NamCam & "] >= " & Frecs(0, I).ToString(Globalization.CultureInfo.InvariantCulture) & " AND [" & NamCam & "] < " & Frecs(1, I).ToString(Globalization.CultureInfo.InvariantCulture) & ")"
            SQLComa = SQLComan.ExecuteReader() 'Lanzamos el analisis
            If SQLComa.Read() = True Then
                Frecs(2, I) = SQLComa.Item(0)
            End If
            ' This is stored as a share of NumDat, not as a count. For example, 25 of 200 values
            ' gives 0.125. btCopDatEst_Click multiplies it back by NumDat to list counts.
            Frecs(2, I) = Frecs(2, I) / NumDat
            SQLComa.Close()
        Next
        lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt40 '"Generando grafica de frecuencias en el rango seleccionado."
        'Iniciar parametros basicos para el dibujo de la grafica de estadistica
        pbGrafEst.Image = New System.Drawing.Bitmap(pbGrafEst.Width + 5, pbGrafEst.Height + 5, Imaging.PixelFormat.Format24bppRgb)
        'Dibujamos el grafico dentro de una region cualquiera
        GraficaFrecuencias(pbGrafEst.Image, New System.Drawing.Font("Arial", 7, FontStyle.Regular), NamCam, Frecs)
        If HayComa And Not BaseMapa Then
            OLECon.Close() 'Cerramos la conexion
            SQLComan.Dispose() 'Destruimos el objeto SQL
            OLECon.Dispose() 'Destruimos el objeto de conexion
            SQLComan = Nothing
        End If
        SQLComa = Nothing 'Ponemos los valores de los _
        'objetos en nothing por seguridad
        OLECon = Nothing
        lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt41  '"Grafica generada satisfactoriamente."
    End Sub

    Private Sub cbAutoRango_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbAutoRango.CheckedChanged
        ' The class count can be typed only when the automatic rule is off. Otherwise DibrGrafFrec
        ' overwrites it.
        nudNumClases.Enabled = Not cbAutoRango.Checked
    End Sub

    '*************************************************
    Private Sub btCopDatEst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCopDatEst.Click
        Dim NomData As String = "CAPRA-GIS"
        'Informamos al sistema
        NomData += vbCrLf & My.Resources.ModVentanas.ConPlayTxt42 & vbTab & BaseORG
        NomData += vbCrLf & My.Resources.ModVentanas.ConPlayTxt43 & vbTab & cbDatAnal.Items.Item(cbDatAnal.SelectedIndex)
        NomData += vbCrLf & My.Resources.ModVentanas.ConPlayTxt44
        NomData += vbCrLf & My.Resources.ModVentanas.ConPlayTxt45 & vbTab & CStr(NumDat)
        NomData += vbCrLf & My.Resources.ModVentanas.ConPlayTxt46 & vbTab & CStr(MaxDat)
        NomData += vbCrLf & My.Resources.ModVentanas.ConPlayTxt47 & vbTab & CStr(MinDat)
        NomData += vbCrLf & My.Resources.ModVentanas.ConPlayTxt48 & vbTab & tbProm.Text
        NomData += vbCrLf & My.Resources.ModVentanas.ConPlayTxt49 & vbTab & tbDesSt.Text
        NomData += vbCrLf & My.Resources.ModVentanas.ConPlayTxt50
        NomData += vbCrLf & My.Resources.ModVentanas.ConPlayTxt51 & vbTab & My.Resources.ModVentanas.ConPlayTxt52 & vbTab & My.Resources.ModVentanas.ConPlayTxt53
        Dim i As Integer
        For i = 0 To nudNumClases.Value - 1
            ' This converts each share back into a count of values.
            NomData += vbCrLf & CStr(Frecs(0, i)) & vbTab & CStr(Frecs(1, i)) & vbTab & CStr(Int(Frecs(2, i) * NumDat))
        Next
        Clipboard.SetDataObject(NomData)
        lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt54 '"Informacion copiada satisfactoriamente."
    End Sub

    Private Sub btCopGrafEst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCopGrafEst.Click
        'Tomar imagen del dispaly que muestra la informcion de la estadistica

        FrmPrin.TempCopy.Height = pbGrafEst.Height * 2
        FrmPrin.TempCopy.Width = pbGrafEst.Width * 2
        FrmPrin.TempCopy.Image = New Bitmap(FrmPrin.TempCopy.Width, FrmPrin.TempCopy.Height, Imaging.PixelFormat.Format24bppRgb)
        GraficaFrecuencias(FrmPrin.TempCopy.Image, New System.Drawing.Font("Arial", 10, FontStyle.Regular), cbDatAnal.Items.Item(cbDatAnal.SelectedIndex), Frecs)
        Clipboard.SetDataObject(FrmPrin.TempCopy.Image)
        lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt55 '"Imagen de la grafica de estadistica en el clipboard."
    End Sub

    Private Sub btRegen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRegen.Click
        If IsNothing(CapaBASE) Or cbDatAnal.SelectedIndex < 0 Then
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt56 '"No hay una capa asociada o no hay un elemento seleccionado."
            Exit Sub
        End If
        If InStr(BaseORG, "_riesgo.dbf", CompareMethod.Text) > 0 Then
            CapaBASE.FondoAsoc = cbDatAnal.Text & "(TOT)"
        ElseIf InStr(BaseORG, "_Escenario", CompareMethod.Text) > 0 Then
            ' The + is evaluated before the &, so the scenario number shown is MultiRiesgo plus
            ' one. A value of 0 gives "(ESC 1)".
            CapaBASE.FondoAsoc = cbDatAnal.Text & "(ESC " & CInt(Proyecto.MultiRiesgo) + 1 & ")"
        Else
            CapaBASE.FondoAsoc = cbDatAnal.Text
        End If
        ' Only the last branch can leave this empty, and only when the field combo has no text.
        If CapaBASE.FondoAsoc = "" Then
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt57 '"El campo de asociacion no es valido."
        End If
        FrmPrin.saigConPLANO.Regenerar()
    End Sub

    Private Sub btExten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExten.Click
        If (CapaBASE Is Nothing) Then Exit Sub
        ' This centres the map on the linked layer's extent before redrawing.
        Dim PutMinX As New PointF(CapaBASE.LMinX, CapaBASE.LMinY)
        Dim PutMaxX As New PointF(CapaBASE.LMaxX, CapaBASE.LMaxY)
        SAIGView.CentrarVentana(PutMinX, PutMaxX)
        FrmPrin.saigConPLANO.Regenerar()
    End Sub

    Private Sub btDesCal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDesCal.Click
        'Verificamos si hay un elemento seleccionado
        If cbDatAnal.SelectedIndex < 0 Then Exit Sub
        ' This puts the data limits back in the boxes, because DibrGrafFrec takes its range from
        ' them.
        tbMax.Text = MaxDat
        tbMin.Text = MinDat
        'Vamos  a preguntar por una grafica con los valores automaticamente cambiados
        WinOcupada()
        DibrGrafFrec()
        WinLibre()
    End Sub

    Private Sub btRedGraf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRedGraf.Click, btRecFrec.Click
        WinOcupada()
        DibrGrafFrec()
        WinLibre()
    End Sub
End Class
