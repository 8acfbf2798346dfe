'*************************************************************************************
'CARGA DEL ASISTENTE Y CONTROL DE LAS HOJAS (PASOS)
'*************************************************************************************
Imports SAIG

Partial Public Class frmConfCAL
    Inherits System.Windows.Forms.Form

    '-------------------------------------------------------------------
    'Carga del asistente: las hojas de los pasos y las listas que toman
    'los datos del proyecto. Se llama también antes de mostrarlo
    '(frmPrincipal abre el paso 4 así), por eso sólo se hace una vez
    '-------------------------------------------------------------------
    Friend Sub ConfCALCAPRA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim I As Integer
        If FormLoad Then Exit Sub
        FormLoad = True

        Hojas(0) = pnPaso1
        Hojas(1) = pnPaso2
        Hojas(2) = pnPaso3
        Hojas(3) = pnPaso4
        Hojas(4) = pnPaso5

        'Grillas de amenaza disponibles (el índice es el de la grilla)
        cbAmeDisp.Items.Clear()
        For I = 0 To SAIGView.Grillas.Count
            cbAmeDisp.Items.Add(SAIGView.Grillas(I).Nombre)
        Next

        'Archivos de resultados del cálculo
        LlenarResultados()

        'Tablas de las capas de exposición (destino de la calculadora)
        LlenarDestinos()

        'Capas de exposición (marcadas las que entran al cálculo) y capas
        'que se pueden pasar a grillas
        clbInfraestructura.Items.Clear()
        cbSHP2GRD.Items.Clear()
        For I = 0 To SAIGView.Capas.Count
            If IsNothing(SAIGView.Capas(I).ShapeAsoc) Then Continue For
            cbSHP2GRD.Items.Add(NomDirCorto(NombreFILE(SAIGView.Capas(I).ShapeAsoc.Archivo), 50))
            If SAIGView.Capas(I).Infraestructura Then
                clbInfraestructura.Items.Add(NomDirCorto(NombreFILE(SAIGView.Capas(I).ShapeAsoc.Archivo), 50), CBool(SAIGView.Capas(I).SelRiesgo))
            End If
        Next

        'Tipo de análisis: probabilístico (matriz de pasos) o un escenario
        Dim Tipo As Integer = Proyecto.MultiRiesgo
        rbTipoAnal2.Checked = True
        If Tipo <> ClsProyCAPRA.TipoRiesgo.Multiriesgo Then
            rbTipoAnal1.Checked = True
            Proyecto.MultiRiesgo = Tipo
            For I = 0 To cbAmeDeter.Items.Count - 1
                If CBool(SAIGView.Grillas(IndiceAME(I)).SelRiesgo) Then cbAmeDeter.SelectedIndex = I : Exit For
            Next
            If Tipo >= 0 And Tipo < lbEscenario.Items.Count Then lbEscenario.SelectedIndex = Tipo
        End If

        'Efectos de sitio y máscara de recorte
        LlenarEfectos()
        tbSHPRecor.Text = NomDirCorto(Proyecto.MascaraCAL, 50)

        'Formatos de grilla que escribe el programa
        ReDim ExtForSal(1, 1)
        ExtForSal(0, 0) = "GRD (Surfer binario DSBB)" : ExtForSal(1, 0) = "grd"
        ExtForSal(0, 1) = "GRN (mallas de amenaza)" : ExtForSal(1, 1) = "grn"
        cbForExpor.Items.Clear()
        cbForExpor.Items.Add(ExtForSal(0, 0))
        cbForExpor.Items.Add(ExtForSal(0, 1))
        cbForExpor.SelectedIndex = 0
        DirSalida = NombreDIR(Proyecto.Archivo)

        'Periodos de retorno de la lista
        ReDim PerRET(clbPer.Items.Count - 1)
        For I = 0 To clbPer.Items.Count - 1
            PerRET(I) = ValNum(clbPer.Items(I))
        Next
        rbPanCon1.Checked = True
        rbPanCon1_CheckedChanged(rbPanCon1, e)

        FormMultiTEMP()
        Actualizar_Hoja()
    End Sub

    '-------------------------------------------------------------------
    'Destinos de la calculadora: las tablas de las capas de exposición
    'marcadas para el cálculo (ArcPosPro) y después las añadidas (TabVinAdi)
    '-------------------------------------------------------------------
    Private Sub LlenarDestinos()
        Dim I As Integer
        ReDim ArcPosPro(-1)
        cbShapeDest.Items.Clear()
        For I = 0 To SAIGView.Capas.Count
            If IsNothing(SAIGView.Capas(I).ShapeAsoc) Then Continue For
            If SAIGView.Capas(I).Infraestructura And SAIGView.Capas(I).SelRiesgo Then
                ReDim Preserve ArcPosPro(ArcPosPro.Length)
                ArcPosPro(ArcPosPro.Length - 1) = NombreRAIZ(SAIGView.Capas(I).ShapeAsoc.Archivo) & ".dbf"
                cbShapeDest.Items.Add(UCase(NomDirCorto(NombreFILE(ArcPosPro(ArcPosPro.Length - 1)), 50)))
            End If
        Next
        For I = 0 To TabVinAdi.Length - 1
            cbShapeDest.Items.Add(UCase(NomDirCorto(NombreFILE(TabVinAdi(I)), 50)))
        Next
        'La fórmula numeraba las tablas de la lista anterior
        tbComando.Text = ""
        btAplicarFun1.Enabled = False
    End Sub

    '-------------------------------------------------------------------
    'Presenta la hoja ContHOJA, marca su nodo y habilita la navegación
    '-------------------------------------------------------------------
    Private Sub Actualizar_Hoja()
        Dim I As Integer
        If ContHOJA < 0 Then ContHOJA = 0
        If ContHOJA > MaxHojas Then ContHOJA = MaxHojas
        For I = 0 To MaxHojas
            If IsNothing(Hojas(I)) Then Continue For
            Hojas(I).Visible = (I = ContHOJA)
            tvETAPA.Nodes(I).ForeColor = If(I = ContHOJA, Color.Blue, Color.RoyalBlue)
            tvETAPA.Nodes(I).NodeFont = New Font(tvETAPA.Font, If(I = ContHOJA, FontStyle.Bold, FontStyle.Regular))
        Next
        If Not IsNothing(Hojas(ContHOJA)) Then Hojas(ContHOJA).BringToFront()
        btAnterior.Enabled = ContHOJA > 0
        btSiguiente.Enabled = ContHOJA < MaxHojas
    End Sub

    '-------------------------------------------------------------------
    'Pasa la matriz de pasos (columnas T##) a Proyecto.EvenMulti. Cada
    'fila es una grilla de amenaza, en el orden de FormMultiTEMP, y se
    'guarda con el índice de su grilla. En el cálculo probabilístico
    'intervienen las amenazas activas en algún paso
    '-------------------------------------------------------------------
    Private Sub GuardarMatriz()
        Dim I, J, Fila As Integer
        Dim Activa As Boolean
        If SetDATOS.Tables.Count = 0 Then Exit Sub
        Fila = -1
        For I = 0 To SAIGView.Grillas.Count
            If SAIGView.Grillas.Item(I).TipoObj <> "AME" Then Continue For
            Fila += 1
            If Fila > SetDATOS.Tables(0).Rows.Count - 1 Then Exit For
            Activa = False
            For J = 0 To Proyecto.NumEven
                If Not SetDATOS.Tables(0).Columns.Contains("T" & Format(J + 1, "00")) Then Continue For
                If CBool(IIf(IsDBNull(SetDATOS.Tables(0).Rows(Fila)("T" & Format(J + 1, "00"))), False, SetDATOS.Tables(0).Rows(Fila)("T" & Format(J + 1, "00")))) Then
                    Proyecto.EvenMulti(I, J) = 1
                    Activa = True
                Else
                    Proyecto.EvenMulti(I, J) = 0
                End If
            Next
            If Proyecto.MultiRiesgo = ClsProyCAPRA.TipoRiesgo.Multiriesgo Then
                SAIGView.Grillas.Item(I).SelRiesgo = IIf(Activa, SAIGView.SiNO.Si, SAIGView.SiNO.No)
            End If
        Next
    End Sub

End Class
