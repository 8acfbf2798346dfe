' Manages a grid's color legend. It holds 36 color slots, each with a brush, a pen and a value in
' Rango. ExpRan fills the values between the end slots, and ExpCol fills the colors between anchor
' slots. RedibPaleta draws the slots, their value labels and a word-wrapped description into a
' bitmap on the BorPal picture box, which is placed in AreaPlano. Property setters change the
' state, set CamCONF, and usually call these routines, while SaveUndo writes the whole state to an
' open file in a fixed order.
Imports System.ComponentModel
Imports WELTEZO_Aplicaciones.Capra
Imports WELTEZO_Aplicaciones.FileTypes

Partial Public Class SAIGView
    Inherits System.Windows.Forms.UserControl

    Partial Public Class Paleta
        ''' <summary>
        ''' Checked only in the Expandir_Rango setter before raising CambioConf; the AutoColor
        ''' setter raises the event whatever this holds.
        ''' </summary>
        Public GenEvento As Boolean = True

        ''' <summary>
        ''' Guarda la cadena de texto que representa el formato para los valores
        ''' a representar
        ''' </summary>
        ''' <remarks></remarks>
        Dim FRM As String = "0.0"

        ''' <summary>
        ''' Almacena una descripcion de la Paleta
        ''' </summary>
        ''' <remarks></remarks>
        Dim Desc As String = ""


        ''' <summary>
        ''' Setting a layer leaves the value slots as they are; it only records the layer and may
        ''' take the layer's font.
        ''' </summary>
        <SRCategoryAttribute("Configuracion"), SRDisplayName("ProGriTxt53"), SRDescription("ProGriTxt52"), Browsable(False)> _
        Public Property CapaAsociada() As Capa
            Get
                Return Cap
            End Get
            Set(ByVal Value As Capa)
                Cap = Value
                ' The layer's font is used only when no font is set yet, so a font already in
                ' place is not replaced.
                If IsNothing(Fuen) Then
                    Fuen = Cap.Fuente
                End If
                CamCONF = True
            End Set
        End Property

        ''' <summary>
        ''' Setting a grid copies the grid's data limits into MaxVAL and MinVAL but does not
        ''' recompute Rango; the new limits take effect only the next time ExpRan runs in
        ''' Lineal_Máximo_Mínimo mode.
        ''' </summary>
        <SRDisplayName("ProGriTxt55"), Browsable(False), SRCategoryAttribute("Configuracion"), SRDescription("ProGriTxt54")> _
        Public Property GrillaAsociada() As Grilla
            Get
                Return Gri
            End Get
            Set(ByVal Value As Grilla)
                Gri = Value
                If Not Value Is Nothing Then
                    MaxVAL = Gri.MaxDatos
                    MinVAL = Gri.MinDatos
                End If
                CamCONF = True
            End Set
        End Property

        ''' <summary>
        ''' Almacena el numero real de rangos que van a ser usados en su totalidad
        ''' </summary>
        ''' <remarks></remarks>
        Dim NumRan As Integer = 31

        ''' <summary>
        ''' Lapices usados para dibujar la paleta
        ''' </summary>
        ''' <remarks></remarks>
        Dim Lapices(35) As Pen

        ''' <summary>
        ''' Brochas usadas para dibujar la paleta
        ''' </summary>
        ''' <remarks></remarks>
        Dim Brochas(35) As SolidBrush

        ''' <summary>
        ''' Rangos usados para la dibujar la correspondencia entre colores y valores
        ''' </summary>
        ''' <remarks></remarks>
        Dim Rango(35) As Single

        ''' <summary>
        ''' Indica si la paleta es visible o no
        ''' </summary>
        ''' <remarks></remarks>
        Dim Vis As Boolean = False

        ''' <summary>
        ''' Tipo de paleta
        ''' </summary>
        ''' <remarks></remarks>
        Dim TipPal As TipoPaleta = TipoPaleta.Lineal_Máximo_Mínimo

        ''' <summary>
        ''' Distribucion de colores de la paleta
        ''' </summary>
        ''' <remarks></remarks>
        Dim Exp As ColDist = ColDist.Original

        ''' <summary>
        ''' Moves the picture box at once but does not redraw; the coordinate is relative to
        ''' BorPal's parent.
        ''' </summary>
        <SRDescription("ProGriTxt61"), SRDisplayName("ProGriTxt23"), Browsable(True), SRCategoryAttribute("Ubicacion")> _
        Public Property Left() As Integer
            Get
                Return Lf
            End Get
            Set(ByVal Value As Integer)
                Lf = Value
                BorPal.Left = Lf
                CamCONF = True
            End Set
        End Property

        <SRCategoryAttribute("Ubicacion"), SRDescription("ProGriTxt60"), SRDisplayName("ProGriTxt29"), Browsable(True)> _
        Public Property Top() As Integer
            Get
                Return Tp
            End Get
            Set(ByVal Value As Integer)
                Tp = Value
                ' Top is kept relative to AreaPlano, the legend's parent, so no offset is added
                ' here, as with Left.
                BorPal.Top = Tp
                CamCONF = True
            End Set
        End Property

        ''' <summary>
        ''' When the legend is visible, RedibPaleta resets BorPal's width and height to fit what it
        ''' draws, so a value assigned here holds only while Vis is False.
        ''' </summary>
        <SRDisplayName("ProGriTxt59"), SRDescription("ProGriTxt58"), Browsable(True), SRCategoryAttribute("Ubicacion")> _
        Public Property Width() As Integer
            Get
                Return BorPal.Width
            End Get
            Set(ByVal Value As Integer)
                BorPal.Width = Value
                CamCONF = True
                RedibPaleta()
            End Set
        End Property

        <SRDisplayName("ProGriTxt57"), SRDescription("ProGriTxt56"), SRCategoryAttribute("Ubicacion"), Browsable(True)> _
        Public Property Height() As Integer
            Get
                Return BorPal.Height
            End Get
            Set(ByVal Value As Integer)
                BorPal.Height = Value
                CamCONF = True
                RedibPaleta()
            End Set
        End Property

        ''' <summary>
        ''' The string is passed to Format for every value label, so a change redraws the legend at
        ''' once.
        ''' </summary>
        <SRCategoryAttribute("Rangos"), SRDescription("ProGriTxt101"), SRDisplayName("ProGriTxt100"), Browsable(True)> _
        Public Property Formato() As String
            Get
                Return FRM
            End Get
            Set(ByVal Value As String)
                FRM = Value
                RedibPaleta()
                CamCONF = True
            End Set
        End Property

        ''' <summary>
        ''' Choosing a mode recomputes the inner values from the current end values; Manual instead
        ''' opens the configuration dialog and changes nothing else here.
        ''' </summary>
        <SRDisplayName("Rangos"), SRDescription("ProGriTxt99"), SRCategoryAttribute("Rangos"), Browsable(True)> _
        Public Property Expandir_Rango() As TipoPaleta
            Get
                Return TipPal
            End Get
            Set(ByVal Value As TipoPaleta)
                Dim I As Integer
                ' TipPal is set to Libre before the dialog opens, so the dialog sees the legend in
                ' free mode; the setter returns without recomputing, redrawing or setting CamCONF.
                If Value = TipoPaleta.Manual Then
                    Dim Formulario As New frmConfPAL
                    TipPal = TipoPaleta.Libre
                    Formulario.PalAsoc = Me
                    Formulario.ShowDialog()
                    Formulario.Dispose()
                    Exit Property
                End If
                ' Exponential spacing takes Math.Log of the end values, so every slot must be
                ' positive; otherwise an error box is shown and the previous mode is kept.
                If Value = TipoPaleta.Exponencial_Creciente Or Value = TipoPaleta.Exponencial_Decreciente Then
                    For I = 0 To NumRan
                        If Rango(I) <= 0 Then
                            MsgBox(modManFiles.FormatStr(My.Resources.ContRes.ContSAIGTxt19 & vbCr & My.Resources.ContRes.ContSAIGTxt20, 50), MsgBoxStyle.Critical)
                            Exit Property
                        End If
                    Next
                End If
                ' ExpRan may rewrite TipPal, as Lineal_Máximo_Mínimo becomes Lineal_Extremos, so
                ' the getter can return a different mode than the one just assigned.
                TipPal = Value
                ExpRan()
                ' The event is raised before the legend is redrawn, so handlers see the new values
                ' in Rango but the old bitmap.
                If GenEvento Then
                    RaiseEvent CambioConf()
                End If
                RedibPaleta()
                CamCONF = True
            End Set
        End Property

        ''' <summary>
        ''' Choosing a color scheme recolors all slots through ExpCol; Manual opens the
        ''' configuration dialog with Exp set to Libre and returns without recoloring.
        ''' </summary>
        <Browsable(True), SRCategoryAttribute("Colores"), SRDisplayName("ProGriTxt98"), SRDescription("ProGriTxt97")> _
        Public Property AutoColor() As ColDist
            Get
                Return Exp
            End Get
            Set(ByVal Value As ColDist)
                Dim Formulario As frmConfPAL
                If Value = ColDist.Manual Then
                    Formulario = New frmConfPAL
                    Exp = ColDist.Libre
                    Formulario.PalAsoc = Me
                    Formulario.ShowDialog()
                    Formulario.Dispose()
                    Exit Property
                End If
                Exp = Value
                ' DoEvents lets the wait cursor and the status message show before ExpCol and the
                ' redraw run.
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Application.DoEvents()
                EnviarMensaje(My.Resources.ContRes.ContSAIGTxt21)
                ExpCol()
                RedibPaleta()
                ' Raised unconditionally, unlike in Expandir_Rango, where GenEvento is checked
                ' first.
                RaiseEvent CambioConf()
                EnviarMensaje("")
                System.Windows.Forms.Cursor.Current = Cursors.Default
                CamCONF = True
            End Set
        End Property

#Region "metodos inaccesibles"

        ''' <summary>
        ''' Expande los colores de la paleta de acuerdo a los definidos en Exp
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ExpCol()
            ' Recolors the slots from a few anchor colors; Resto marks the slots whose color is
            ' fixed, and the final loop blends every unmarked run linearly between the anchors on
            ' each side.
            Dim Dens As Single
            Dim Resto As Boolean()

            Dim C As Color
            Dim C_Minimo As Color
            Dim C_Intermedio As Color
            Dim C_Maximo As Color
            Dim Contador As Single
            Dim Ptr_Color As Single
            Dim Interpol_R As Single
            Dim Interpol_G As Single
            Dim Interpol_B As Single
            Dim Contador_p As Single

            ' Ten-entry color table used by the Case Else branch; its entries are spread over the
            ' slots as evenly as the slot count allows.
            Dim Gris() As Color = {Color.FromArgb(45, 180, 85), Color.FromArgb(119, 193, 79), _
                              Color.FromArgb(169, 208, 70), Color.FromArgb(255, 242, 21), _
                              Color.FromArgb(255, 213, 39), Color.FromArgb(253, 186, 47), _
                              Color.FromArgb(248, 151, 52), Color.FromArgb(244, 126, 54), _
                              Color.FromArgb(241, 98, 55), Color.FromArgb(239, 76, 55)}


            '  Si el indicador de expancion de colores estara invertido
            If Exp = ColDist.Invertir Then
                ' Swaps colors from the two ends toward the middle; with NumRan 35 the Single
                ' counter runs 0 to 17, pairing 0 with 35 up to 17 with 18.
                For Contador = 0 To NumRan / 2

                    C = Brochas(Contador).Color

                    Brochas(Contador).Color = Brochas(NumRan - Contador).Color

                    Brochas(NumRan - Contador).Color = C
                Next
                '  Se cancela la invercion
                Exp = ColDist.Libre
            Else
                For Contador = Brochas.Length To NumRan
                    If Not Brochas(Contador) Is Nothing Then
                        Brochas(Contador).Dispose()
                        Lapices(Contador).Dispose()
                    End If

                Next

                ' The current end and middle colors become the anchors for Inter_2C and
                ' Inter_2C_M; on the first call no brushes exist yet, so blue, yellow and red are
                ' used. NumRan / 2 is 17.5, which converts to index 18.
                If Not Brochas(0) Is Nothing Then C_Minimo = Brochas(0).Color Else C_Minimo = Color.Blue
                If Not Brochas(NumRan / 2) Is Nothing Then C_Intermedio = Brochas(NumRan / 2).Color Else C_Intermedio = Color.Yellow
                If Not Brochas(NumRan) Is Nothing Then C_Maximo = Brochas(NumRan).Color Else C_Maximo = Color.Red

                ' Resto has one flag per slot; True means the slot's color stays as it is and
                ' serves as an end point for blending.
                ReDim Resto(NumRan)


                ' Missing slots get black brushes and pens; in Libre mode every slot that already
                ' exists is marked as fixed, so only new slots are blended.
                For Contador = 0 To Brochas.Length - 1
                    If Brochas(Contador) Is Nothing Then
                        Brochas(Contador) = New SolidBrush(Color.Black)
                        Lapices(Contador) = New Pen(Color.Black)
                    Else
                        If Exp = ColDist.Libre Then Resto(Contador) = True
                    End If
                Next

                If Brochas.Length - 1 <> NumRan Then
                    ReDim Preserve Brochas(NumRan)
                End If


                ' Modes other than Libre, Inter_2C and Inter_2C_M keep their value after this
                ' call, so calling ExpCol again applies the same scheme once more.
                Select Case Exp
                    Case ColDist.Libre
                        '  SELF EXPLICATORY

                    Case ColDist.Inter_2C
                        ' Only the two ends are fixed, so the blend runs straight from the minimum
                        ' color to the maximum color; Exp then becomes Libre.
                        Brochas(0) = New SolidBrush(C_Minimo)
                        Brochas(NumRan) = New SolidBrush(C_Maximo)
                        Resto(NumRan) = True
                        Resto(0) = True
                        Exp = ColDist.Libre

                    Case ColDist.Inter_2C_M
                        ' Adds slot 18 (NumRan / 2 rounded) as a third anchor, so each half is
                        ' blended separately.
                        Brochas(0) = New SolidBrush(C_Minimo)
                        Brochas(NumRan / 2) = New SolidBrush(C_Intermedio)
                        Brochas(NumRan) = New SolidBrush(C_Maximo)
                        Resto(NumRan) = True
                        Resto(0) = True
                        Resto(NumRan / 2) = True
                        Exp = ColDist.Libre

                    Case ColDist.Amarillo_Blanco
                        ' Each two-color scheme sets only slot NumRan and slot 0 and marks both;
                        ' the blend loop below fills the 34 slots between them.
                        Brochas(NumRan).Color = Color.FromArgb(255, 255, 0)
                        Brochas(0).Color = Color.FromArgb(255, 255, 255)
                        Resto(NumRan) = True
                        Resto(0) = True

                    Case ColDist.Azul_Blanco
                        Brochas(NumRan).Color = Color.FromArgb(0, 0, 255)
                        Brochas(0).Color = Color.FromArgb(255, 255, 255)
                        Resto(NumRan) = True
                        Resto(0) = True

                    Case ColDist.Gris_Blanco
                        Brochas(NumRan).Color = Color.FromArgb(127, 127, 127)
                        Brochas(0).Color = Color.FromArgb(255, 255, 255)
                        Resto(NumRan) = True
                        Resto(0) = True

                    Case ColDist.Rojo_Blanco
                        Brochas(NumRan).Color = Color.FromArgb(255, 0, 0)
                        Brochas(0).Color = Color.FromArgb(255, 255, 255)
                        Resto(NumRan) = True
                        Resto(0) = True

                    Case ColDist.Verde_Blanco
                        Brochas(NumRan).Color = Color.FromArgb(0, 255, 0)
                        Brochas(0).Color = Color.FromArgb(255, 255, 255)
                        Resto(NumRan) = True
                        Resto(0) = True

                    Case ColDist.Rojo_Azul
                        Brochas(NumRan).Color = Color.FromArgb(255, 0, 0)
                        Brochas(0).Color = Color.FromArgb(0, 0, 255)
                        Resto(NumRan) = True
                        Resto(0) = True

                    Case ColDist.Amarillo_Rojo
                        Brochas(NumRan).Color = Color.FromArgb(255, 255, 0)
                        Brochas(0).Color = Color.FromArgb(255, 0, 0)
                        Resto(NumRan) = True
                        Resto(0) = True

                    Case ColDist.Verde_Rojo
                        Brochas(NumRan).Color = Color.FromArgb(0, 255, 0)
                        Brochas(0).Color = Color.FromArgb(255, 0, 0)
                        Resto(NumRan) = True
                        Resto(0) = True

                    Case ColDist.Verde_Amarillo
                        Brochas(NumRan).Color = Color.FromArgb(255, 255, 0)
                        Brochas(0).Color = Color.FromArgb(0, 255, 0)
                        Resto(NumRan) = True
                        Resto(0) = True

                    Case ColDist.Amarillo_Azul
                        Brochas(NumRan).Color = Color.FromArgb(0, 0, 255)
                        Brochas(0).Color = Color.FromArgb(255, 255, 0)
                        Resto(NumRan) = True
                        Resto(0) = True

                    Case ColDist.Verde_Azul
                        Brochas(NumRan).Color = Color.FromArgb(0, 0, 255)
                        Brochas(0).Color = Color.FromArgb(0, 255, 0)
                        Resto(NumRan) = True
                        Resto(0) = True

                    Case Else
                        ' Table entries are placed every Dens slots. With NumRan 35, Dens is 3.5
                        ' and the Single indexes 0, 3.5, 7, 10.5, 14, 17.5, 21, 24.5, 28 and 31.5
                        ' round to slots 0, 4, 7, 10, 14, 18, 21, 24, 28 and 32; the loop stops
                        ' once ten entries have been placed.
                        Dens = NumRan / 10
                        Contador_p = 0
                        If Dens >= 1 Then
                            For Contador = 0 To NumRan Step Dens
                                Brochas(Contador).Color = Gris(Contador_p)
                                Resto(Contador) = True
                                Contador_p += 1
                                If Contador_p > 9 Then Exit For
                            Next
                        Else
                            ' With fewer than ten slots, table entries are skipped instead. With
                            ' NumRan 5, the step is 2, so slots 0 to 4 get entries 0, 2, 4, 6 and
                            ' 8.
                            For Contador = 0 To 9 Step 1 / Dens
                                Brochas(Contador_p).Color = Gris(Contador)
                                Resto(Contador_p) = True
                                Contador_p += 1
                                If Contador_p > NumRan Then Exit For
                            Next

                        End If

                        ' Makes sure the top slot ends on the last table entry. If the slot just
                        ' below it was fixed, its mark is cleared so it is blended between its
                        ' lower neighbor and the top.
                        If Not Resto(NumRan) Then
                            Brochas(NumRan).Color = Gris(9)
                            Resto(NumRan) = True
                            If Resto(NumRan - 1) Then Resto(NumRan - 1) = False
                        End If
                End Select

                ' Ptr_Color keeps the last fixed slot. Slot 0 serves as the left end even when it
                ' is not marked, and uses whatever color it holds.
                For Contador = 0 To NumRan

                    If Not Resto(Contador) Then
                        'AQUI SE DEFINEN LOS COLORES QUE FALTAN... PARA LOS DEMAS TIPOS DE EXPANCION
                        Do While Not Resto(Contador) And Contador <= NumRan
                            Contador += 1
                        Loop

                        ' Used only when no fixed slot lies above the run; the top slot is then
                        ' forced to red so the blend has an end point.
                        If Contador > NumRan Then
                            Brochas(NumRan).Color = Color.Red
                            Contador = NumRan
                        End If

                        ' The divisor is the slot span. Anchors 0 (R = 0) and 3 (R = 255)
                        ' give a step of 85, so slots 1 and 2 get R of 85 and 170.
                        Interpol_R = (CSng(Brochas(Contador).Color.R) - Brochas(Ptr_Color).Color.R) / (Contador - Ptr_Color)
                        Interpol_G = (CSng(Brochas(Contador).Color.G) - Brochas(Ptr_Color).Color.G) / (Contador - Ptr_Color)
                        Interpol_B = (CSng(Brochas(Contador).Color.B) - Brochas(Ptr_Color).Color.B) / (Contador - Ptr_Color)

                        ' Each inner slot gets the left anchor's channel plus the step times its
                        ' distance from the anchor, so the values stay between the two anchors'
                        ' channels.
                        For Contador_p = Ptr_Color + 1 To Contador - 1
                            Brochas(Contador_p).Color = Color.FromArgb(Interpol_R * (Contador_p - Ptr_Color) + Brochas(Ptr_Color).Color.R, _
                                                                         Interpol_G * (Contador_p - Ptr_Color) + Brochas(Ptr_Color).Color.G, _
                                                                         Interpol_B * (Contador_p - Ptr_Color) + Brochas(Ptr_Color).Color.B)
                        Next

                        Ptr_Color = Contador
                    Else
                        Ptr_Color = Contador
                    End If
                    Lapices(Contador).Brush = Brochas(Contador)
                Next
            End If

            ' Runs for both branches, so after an inversion too every pen is given its slot's
            ' brush.
            For Contador = 0 To NumRan
                Lapices(Contador).Brush = Brochas(Contador)
            Next
        End Sub

        ''' <summary>
        ''' Procedimiento para expandir la Paleta
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ExpRan()
            '  Almacena la diferencia entre rangos para asignación automatica
            Dim TempD As Single
            ' VSig holds the gaps between consecutive geometric values, used only by
            ' Exponencial_Decreciente.
            Dim VSig(NumRan - 2) As Single
            Dim I As Integer

            ' Only the inner slots, 1 to NumRan - 1, are recomputed; slot 0 and slot NumRan keep
            ' their values, except in Lineal_Máximo_Mínimo.
            Select Case TipPal
                Case TipoPaleta.Lineal_Máximo_Mínimo
                    Rango(NumRan) = MaxVAL
                    Rango(0) = MinVAL
                    TempD = (Rango(NumRan) - Rango(0)) / NumRan
                    For I = 1 To NumRan - 1
                        Rango(I) = TempD * I + Rango(0)
                    Next
                    ' Later calls keep the ends, which the user may have edited, rather than
                    ' resetting them to the grid limits.
                    TipPal = TipoPaleta.Lineal_Extremos

                Case TipoPaleta.Exponencial_Creciente
                    TempD = (Math.Log(Rango(NumRan))) - (Math.Log(Rango(0)))

                    For I = 1 To NumRan - 1
                        '  En funcion del rango acual se calculan los demas        
                        Rango(I) = TempD * I / NumRan + (Math.Log(Rango(0)))
                        Rango(I) = Math.Exp(Rango(I))
                    Next I


                Case TipoPaleta.Exponencial_Decreciente
                    ' First computes the geometric values and their gaps, then rebuilds the slots
                    ' from the top down with the gaps in reverse order, so the small gaps sit near
                    ' the maximum. With three steps from 1 to 1000, the geometric values 10 and
                    ' 100 (gaps 9, 90, 900) become 901 and 991 (gaps 900, 90, 9).
                    TempD = (Math.Log(Rango(NumRan))) - (Math.Log(Rango(0)))

                    For I = 1 To NumRan - 1
                        '  En funcion del rango acual se calculan los demas        
                        VSig(I - 1) = Math.Exp(TempD * I / NumRan + (Math.Log(Rango(0)))) - Rango(I - 1)
                        Rango(I) = TempD * I / NumRan + (Math.Log(Rango(0)))
                        Rango(I) = Math.Exp(Rango(I))
                    Next I
                    ' VSig(0), the smallest gap, is placed just below the top. The largest gap is
                    ' never stored, and it ends up between slots 0 and 1.
                    For I = NumRan - 1 To 1 Step -1
                        Rango(I) = Rango(I + 1) - VSig(NumRan - 1 - I)
                    Next I
                Case TipoPaleta.Lineal_Extremos
                    '  Como se mantiene los valores extremos, 
                    '  solo se calculan los intermedios 
                    TempD = (Rango(NumRan) - Rango(0)) / (NumRan)

                    For I = 1 To NumRan - 1
                        Rango(I) = TempD * I + Rango(0)
                    Next I
            End Select
        End Sub

#End Region

#Region "metodos accesibles"
        ''' <summary>
        ''' Trae la Paleta al frente
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Arriba()
            BorPal.BringToFront()
        End Sub

        ''' <summary>
        ''' Manda la Paleta atraz
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Abajo()
            BorPal.SendToBack()
        End Sub

        ''' <summary>
        ''' NumRan is set to 35 so all 36 array slots are used; this replaces the field's initial
        ''' value of 31.
        ''' </summary>
        Sub New()
            NumRan = 35

            ' Exp still holds its initial value, Original, which no Case in ExpCol names, so the
            ' first colors come from the ten-entry table.
            ExpCol()

            Fuen = New Font("Arial", 7)

            BorPal = New PictureBox

            BorPal.Visible = False

            Lf = 5
            Tp = 5

            BorPal.Left = Lf
            BorPal.Top = Tp

            BorPal.Cursor = System.Windows.Forms.Cursors.Hand

            BorPal.Width = 68
            BorPal.Height = 200

            ' The bitmap is cleared to AreaPlano's background so the hidden legend blends in until
            ' RedibPaleta draws it.
            BorPal.BackColor = AreaPlano.BackColor
            BorPal.BorderStyle = BorderStyle.FixedSingle

            BorPal.Image = New Bitmap(BorPal.Width, BorPal.Height, System.Drawing.Imaging.PixelFormat.Format24bppRgb)

            Dim GRX As Graphics

            GRX = Graphics.FromImage(BorPal.Image)
            GRX.Clear(BorPal.BackColor)


            BorPal.Visible = False

            '  CALL BACK PARA EVITAR REFRESQUE DE IMAGE_PALETA
            AddHandler BorPal.VisibleChanged, AddressOf RefPal

            ' The picture box is added to ControlBase first and then given AreaPlano as its
            ' parent, which moves it there; positions are therefore relative to AreaPlano.
            ControlBase.Controls.Add(BorPal)

            BorPal.BringToFront()
            ControlBase.Refresh()

            BorPal.Parent = AreaPlano

            BorPal.Visible = False
            '  LIMPIEZA
            GRX.Dispose()
            GRX = Nothing
        End Sub

        ''' <summary>
        ''' Runs whenever BorPal is shown or hidden, and repaints AreaPlano so the area behind the
        ''' legend is redrawn.
        ''' </summary>
        Private Sub RefPal(ByVal sender As Object, ByVal e As System.EventArgs)
            AreaPlano.Refresh()
            Application.DoEvents()
        End Sub

        ''' <summary>
        ''' Redibuja la paleta
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub RedibPaleta()
            ' Draws the swatches from the highest slot at the top down to slot 0, then the wrapped
            ' description below them, and finally sizes BorPal to fit what was drawn.
            Dim PosX, PosY As Integer
            Dim AltuRanItem As Integer


            Dim Lapiz As New Pen(Color.Black)
            Dim Brocha As SolidBrush
            Dim BrTexto As Brush = New SolidBrush(Color.Black)

            Dim UP As Single = -1


            Dim ABS As Integer = -1


            Dim INDEX As Integer
            Dim TextoTemp As String
            Dim Texto() As String
            Dim Texto_Formato As String

            Dim Item_Dist As Integer = 2

            ' A hidden legend is never drawn, so changes made while hidden show only on the first
            ' redraw after Vis becomes True.
            If Not Vis Then Exit Sub

            BorPal.Parent = AreaPlano
            ' Flags that the state should be saved for undo; set on every visible redraw.
            BoolSaveUndo = True

            PosY = 4
            '  Altura por incremento de color en la paleta
            AltuRanItem = CInt(140 / (NumRan + 1))
            '  TOPE AL ITEM DE LA ALTURA
            If AltuRanItem > 14 Then AltuRanItem = 14
            ' The height of each swatch is 140 pixels shared among the slots. With 36 slots, 140 /
            ' 36 is about 3.9, which CInt rounds to 4, and the result is kept between 1 and 14.
            If AltuRanItem < 1 Then AltuRanItem = 1
            ' dd is the wider of the labels for the top and bottom values, and it sets the width
            ' of the label column.
            Texto_Formato = Format(Rango(NumRan), FRM)
            Dim TamTexto1 As New SizeF, dd As Single, TamTexto0 As New SizeF
            TamTexto1 = Graficos.MeasureString(Texto_Formato, Fuen)
            dd = TamTexto1.Width
            Texto_Formato = Format(Rango(0), FRM)
            TamTexto0 = Graficos.MeasureString(Texto_Formato, Fuen)
            If dd <= TamTexto0.Width Then dd = TamTexto0.Width
            ' Width is the 2-pixel margin, a 14-pixel swatch and a 2-pixel gap, plus the label
            ' column.
            If UP < Item_Dist + 18 + dd Then UP = Item_Dist + 18 + dd

            BorPal.Width = UP
            Dim ImgAnterior As Image = BorPal.Image
            ' The bitmap is made five times as wide and twice as tall as the box, since the final
            ' size is known only after the description is drawn; the old image is disposed once it
            ' is replaced.
            BorPal.Image = New Bitmap(BorPal.Width * 5, BorPal.Height * 2, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
            If Not IsNothing(ImgAnterior) Then ImgAnterior.Dispose()

            Dim GRX As Graphics
            GRX = Graphics.FromImage(BorPal.Image)
            GRX.Clear(BorPal.BackColor)

            '  Para cada rango  
            For INDEX = NumRan To 0 Step -1

                ' The alpha channel is forced to 255 so every swatch is opaque, whatever alpha its
                ' brush holds.
                Brocha = New SolidBrush(Color.FromArgb(255, Brochas(INDEX).Color.R, Brochas(INDEX).Color.G, Brochas(INDEX).Color.B))
                GRX.FillRectangle(Brocha, Item_Dist, PosY, 14, AltuRanItem)

                Texto_Formato = Format(Rango(INDEX), FRM)

                TamTexto1 = Graficos.MeasureString(Texto_Formato, Fuen)
                ' A label is drawn only when it would not overlap the last drawn one, and the
                ' first label is always drawn. With 4-pixel swatches and 12-pixel text, labels
                ' fall at y 4, 16 and 28, so one range in three is labeled.
                If PosY - ABS >= TamTexto1.Height Or ABS = -1 Then
                    ' Despite its name, PosX holds the vertical center of the current swatch.
                    PosX = CInt(PosY + AltuRanItem / 2)

                    ' Labels are right-aligned within the column of width dd, so the decimal
                    ' places line up.
                    GRX.DrawString(Texto_Formato, Fuen, BrTexto, (Item_Dist + 16) + (dd - TamTexto1.Width), PosX - TamTexto1.Height / 2)
                    GRX.DrawLine(Lapiz, Item_Dist + 10, PosX, Item_Dist + 13, PosX)
                    ABS = PosY
                End If
                PosY = PosY + AltuRanItem

                Brocha.Dispose()
                Brocha = Nothing
            Next


            ' Frames all the swatches at once; PosY is now just below the last one.
            GRX.DrawRectangle(Lapiz, Item_Dist, 4, 14, PosY - 4)
            TextoTemp = Desc
            ' Splits Desc into words, first at spaces; only the text after the last space is then
            ' split at underscores. An empty Desc yields a single empty word.
            INDEX = -1

            '  DETECCION DE ESPACIOS
            Do While InStr(TextoTemp, " ") > 0
                INDEX += 1
                ReDim Preserve Texto(INDEX)
                Texto(INDEX) = Mid(TextoTemp, 1, InStr(TextoTemp, " ") - 1)
                TextoTemp = Mid(TextoTemp, InStr(TextoTemp, " ") + 1)
            Loop

            '  DETECCION DE _

            Do While InStr(TextoTemp, "_") > 0
                ' Parts after underscores are appended to the same word list, so they wrap like
                ' words separated by spaces.
                INDEX += 1
                ReDim Preserve Texto(INDEX)
                Texto(INDEX) = Mid(TextoTemp, 1, InStr(TextoTemp, "_") - 1)
                TextoTemp = Mid(TextoTemp, InStr(TextoTemp, "_") + 1)
            Loop

            INDEX += 1

            ReDim Preserve Texto(INDEX)

            Texto(INDEX) = TextoTemp

            INDEX = 0


            TextoTemp = Texto(0)

            ' Greedy wrapping: words are added to the current line until the next one would make
            ' it wider than UP. A line that is wider by itself widens UP, so later lines may hold
            ' more words.
            Do While INDEX < UBound(Texto)
                '  MIRANDO SI PUEDE AGREGAR UNA PALABRA MAS O NO
                TamTexto1 = Graficos.MeasureString(TextoTemp & " " & Texto(INDEX + 1), Fuen)
                If TamTexto1.Width > UP Then
                    GRX.DrawString(TextoTemp, Fuen, BrTexto, Item_Dist, PosY + Item_Dist)
                    ' The height of the joined text is used as the line height.
                    PosY = PosY + TamTexto1.Height

                    TamTexto1 = Graficos.MeasureString(TextoTemp, Fuen)
                    If UP < Item_Dist + TamTexto1.Width Then UP = Item_Dist + TamTexto1.Width

                    TextoTemp = Texto(INDEX + 1)
                Else
                    TextoTemp = TextoTemp & " " & Texto(INDEX + 1)
                End If
                INDEX = INDEX + 1
            Loop

            GRX.DrawString(TextoTemp, Fuen, BrTexto, Item_Dist, PosY + Item_Dist)
            TamTexto1 = Graficos.MeasureString(TextoTemp, Fuen)
            If UP < Item_Dist + TamTexto1.Width Then UP = Item_Dist + TamTexto1.Width

            ' The final size adds a 2-pixel border in width and a 4-pixel margin plus the last
            ' line's height below the description.
            BorPal.Width = UP + 2
            BorPal.Height = PosY + 4 + TamTexto1.Height

            '  RECONSTRUCTOR DE IMAGEN
            BorPal.Refresh()

            '  LIMPIEZA
            GRX.Dispose()

            BorPal.BringToFront()
            Lapiz.Dispose()
            BrTexto.Dispose()
        End Sub

#End Region


        ''' <summary>
        ''' Hides the box before disposing it, then releases the brushes, pens and font and sets the
        ''' arrays to Nothing; the instance cannot be drawn or recolored afterwards.
        ''' </summary>
        Public Sub Dispose()
            If Not IsNothing(BorPal) Then
                BorPal.Visible = False
                BorPal.Dispose()
            End If
            Rango = Nothing
            LiberarBrochas()
            If Not IsNothing(Fuen) Then Fuen.Dispose()
            Brochas = Nothing
            Lapices = Nothing
        End Sub

        ''' <summary>
        ''' Releases the palette's brushes and pens; the arrays keep their (disposed) entries.
        ''' </summary>
        Private Sub LiberarBrochas()
            If Not IsNothing(Brochas) Then
                For Each B As SolidBrush In Brochas
                    If Not IsNothing(B) Then B.Dispose()
                Next
            End If
            If Not IsNothing(Lapices) Then
                For Each L As Pen In Lapices
                    If Not IsNothing(L) Then L.Dispose()
                Next
            End If
        End Sub

        ''' <summary>
        ''' Writes the state to file number Archivo in a fixed order, which is the record layout;
        ''' any reader must take the items in the same sequence, with the colors last before TagExt.
        ''' </summary>
        Protected Friend Sub SaveUndo(ByVal Archivo As Integer)
            GuardaSTR(Archivo, Desc)
            GuardaSTR(Archivo, Nom)
            GuardaSTR(Archivo, FRM)
            GuardaSTR(Archivo, ID)
            FilePut(Archivo, Exp)
            FilePut(Archivo, Lf)
            FilePut(Archivo, Tp)
            FilePut(Archivo, TipPal)
            FilePut(Archivo, Vis)
            FilePut(Archivo, NumRan)
            FilePut(Archivo, Rango)
            GuardaFuente(Archivo, Fuen)
            FilePut(Archivo, MaxVAL)
            FilePut(Archivo, MinVAL)
            ' One color string is written for each slot from 0 to NumRan, so the number of entries
            ' follows the NumRan written just before.
            For i1 As Integer = 0 To NumRan
                GuardaSTR(Archivo, Brochas(i1).Color.ToString)
            Next
            GuardaSTR(Archivo, TagExt)
        End Sub

    End Class


End Class
