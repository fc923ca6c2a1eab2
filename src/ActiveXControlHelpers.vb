''' <summary>
''' What the control needs to behave as an ActiveX control: OLE colours for COM hosts, and
''' focus tracking so that Leave, Validating and Validated reach the user control itself.
''' </summary>
Friend Module ActiveXControlHelpers

    ' Windows' system colour indexes (COLOR_SCROLLBAR = 0 …; 25 is unused), which OLE colours
    ' &H800000nn name.
    ' Mono's ColorTranslator reads and writes system colours as plain RGB values.
    Private ReadOnly systemColorIndexes As KnownColor() = {
        KnownColor.ScrollBar, KnownColor.Desktop, KnownColor.ActiveCaption, KnownColor.InactiveCaption,
        KnownColor.Menu, KnownColor.Window, KnownColor.WindowFrame, KnownColor.MenuText,
        KnownColor.WindowText, KnownColor.ActiveCaptionText, KnownColor.ActiveBorder, KnownColor.InactiveBorder,
        KnownColor.AppWorkspace, KnownColor.Highlight, KnownColor.HighlightText, KnownColor.Control,
        KnownColor.ControlDark, KnownColor.GrayText, KnownColor.ControlText, KnownColor.InactiveCaptionText,
        KnownColor.ControlLightLight, KnownColor.ControlDarkDark, KnownColor.ControlLight, KnownColor.InfoText,
        KnownColor.Info, 0, KnownColor.HotTrack, KnownColor.GradientActiveCaption,
        KnownColor.GradientInactiveCaption, KnownColor.MenuHighlight, KnownColor.MenuBar}

    Function GetOleColorFromColor(ByVal color As Color) As Integer
        Dim index As Integer = If(color.IsSystemColor, Array.IndexOf(systemColorIndexes, color.ToKnownColor()), -1)
        If index >= 0 Then Return &H80000000 Or index
        Return ColorTranslator.ToOle(color)
    End Function

    Function GetColorFromOleColor(ByVal oleColor As Integer) As Color
        Dim index As Integer = oleColor And &HFFFFFF
        If (oleColor And &HFF000000) = &H80000000 AndAlso index < systemColorIndexes.Length Then
            Return Color.FromKnownColor(systemColorIndexes(index))
        End If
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
