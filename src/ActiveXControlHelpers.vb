Imports System.ComponentModel

''' <summary>
''' What the control needs to behave as an ActiveX control: OLE colours for COM hosts, and
''' focus tracking so that Leave, Validating and Validated reach the user control itself.
''' </summary>
Friend Module ActiveXControlHelpers

    Function GetOleColorFromColor(ByVal color As Color) As Integer
        Return ColorTranslator.ToOle(color)
    End Function

    Function GetColorFromOleColor(ByVal oleColor As Integer) As Color
        Return ColorTranslator.FromOle(oleColor)
    End Function

    ''' <summary>
    ''' Runs the handler whenever focus leaves the control or any control inside it.
    ''' </summary>
    Sub WireUpHandlers(ByVal control As Control, ByVal handler As EventHandler)
        AddHandler control.LostFocus, handler
        For Each child As Control In control.Controls
            WireUpHandlers(child, handler)
        Next
    End Sub

    Sub HandleFocus(ByVal control As InteropListView)
        control.ValidationHandler(control, EventArgs.Empty)
    End Sub

End Module
