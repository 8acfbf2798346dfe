''' <summary>
''' Busy-waits until Tiempo seconds pass on the seconds-since-midnight Timer. When Eventos is True,
''' it calls Application.DoEvents on each pass so the UI keeps handling messages.
''' </summary>
Module ModGlobal

    Friend Sub Retardo(ByRef Tiempo As Single, _
                       Optional ByRef Eventos As Boolean = False)

        Dim InitTiempo As Single
        InitTiempo = Microsoft.VisualBasic.DateAndTime.Timer
        Do While System.Math.Abs(Microsoft.VisualBasic.DateAndTime.Timer - InitTiempo) < Tiempo
            If Eventos = True Then Application.DoEvents()
        Loop
    End Sub
End Module
