' The text these accessors stand for is hidden from readers of the code: it is not part of this
' source and is not recovered here. Each member returns its own name as a placeholder.
Namespace Global.App.Strings
    ''' <summary>
    ''' Public members of a Friend module are still reachable only within this assembly. Module
    ''' members are promoted, so code that imports App.Strings calls them without the module name.
    ''' </summary>
    Friend Module StringDecoder
        ''' <summary>
        ''' Each accessor takes no arguments, keeps no state and returns a constant that is never
        ''' Nothing or empty, so repeated calls give equal strings.
        ''' </summary>
        Public Function DecodeStringAt0Len2() As String
            Return "DecodeStringAt0Len2"
        End Function
        Public Function DecodeStringAt0Len4() As String
            Return "DecodeStringAt0Len4"
        End Function
        Public Function DecodeStringAt4Len44() As String
            Return "DecodeStringAt4Len44"
        End Function
        Public Function DecodeStringAt12Len2() As String
            Return "DecodeStringAt12Len2"
        End Function
        Public Function DecodeStringAt14Len8() As String
            Return "DecodeStringAt14Len8"
        End Function
        Public Function DecodeStringAt44Len4() As String
            Return "DecodeStringAt44Len4"
        End Function
        Public Function DecodeStringAt48Len6() As String
            Return "DecodeStringAt48Len6"
        End Function
        Public Function DecodeStringAt54Len30() As String
            Return "DecodeStringAt54Len30"
        End Function
        Public Function DecodeStringAt84Len4() As String
            Return "DecodeStringAt84Len4"
        End Function
        Public Function DecodeStringAt88Len34() As String
            Return "DecodeStringAt88Len34"
        End Function
        Public Function DecodeStringAt122Len36() As String
            Return "DecodeStringAt122Len36"
        End Function
        Public Function DecodeStringAt158Len34() As String
            Return "DecodeStringAt158Len34"
        End Function
        Public Function DecodeStringAt192Len196() As String
            Return "DecodeStringAt192Len196"
        End Function
        Public Function DecodeStringAt284Len2() As String
            Return "DecodeStringAt284Len2"
        End Function
        Public Function DecodeStringAt388Len6() As String
            Return "DecodeStringAt388Len6"
        End Function
        Public Function DecodeStringAt394Len30() As String
            Return "DecodeStringAt394Len30"
        End Function
        Public Function DecodeStringAt554Len4() As String
            Return "DecodeStringAt554Len4"
        End Function
        Public Function DecodeStringAt558Len28() As String
            Return "DecodeStringAt558Len28"
        End Function
        Public Function DecodeStringAt586Len2() As String
            Return "DecodeStringAt586Len2"
        End Function
        Public Function DecodeStringAt588Len208() As String
            Return "DecodeStringAt588Len208"
        End Function
        Public Function DecodeStringAt796Len2() As String
            Return "DecodeStringAt796Len2"
        End Function
        Public Function DecodeStringAt798Len8() As String
            Return "DecodeStringAt798Len8"
        End Function
        Public Function DecodeStringAt810Len32() As String
            Return "DecodeStringAt810Len32"
        End Function
        Public Function DecodeStringAt842Len20() As String
            Return "DecodeStringAt842Len20"
        End Function
        Public Function DecodeStringAt864Len38() As String
            Return "DecodeStringAt864Len38"
        End Function
        Public Function DecodeStringAt864Len56() As String
            Return "DecodeStringAt864Len56"
        End Function
        Public Function DecodeStringAt920Len122() As String
            Return "DecodeStringAt920Len122"
        End Function
        Public Function DecodeStringAt1042Len38() As String
            Return "DecodeStringAt1042Len38"
        End Function
        Public Function DecodeStringAt1080Len36() As String
            Return "DecodeStringAt1080Len36"
        End Function
        Public Function DecodeStringAt1116Len276() As String
            Return "DecodeStringAt1116Len276"
        End Function
        Public Function DecodeStringAt1306Len14() As String
            Return "DecodeStringAt1306Len14"
        End Function
        Public Function DecodeStringAt1392Len54() As String
            Return "DecodeStringAt1392Len54"
        End Function
        Public Function DecodeStringAt1446Len272() As String
            Return "DecodeStringAt1446Len272"
        End Function
        Public Function DecodeStringAt1516Len22() As String
            Return "DecodeStringAt1516Len22"
        End Function
        Public Function DecodeStringAt1718Len52() As String
            Return "DecodeStringAt1718Len52"
        End Function
        Public Function DecodeStringAt1770Len34() As String
            Return "DecodeStringAt1770Len34"
        End Function
        Public Function DecodeStringAt1920Len22() As String
            Return "DecodeStringAt1920Len22"
        End Function
        Public Function DecodeStringAt1942Len36() As String
            Return "DecodeStringAt1942Len36"
        End Function
        Public Function DecodeStringAt1978Len40() As String
            Return "DecodeStringAt1978Len40"
        End Function
        Public Function DecodeStringAt2018Len14() As String
            Return "DecodeStringAt2018Len14"
        End Function
        Public Function DecodeStringAt2032Len36() As String
            Return "DecodeStringAt2032Len36"
        End Function
        Public Function DecodeStringAt2068Len70() As String
            Return "DecodeStringAt2068Len70"
        End Function
        Public Function DecodeStringAt2138Len48() As String
            Return "DecodeStringAt2138Len48"
        End Function
        Public Function DecodeStringAt2186Len40() As String
            Return "DecodeStringAt2186Len40"
        End Function
        Public Function DecodeStringAt2226Len106() As String
            Return "DecodeStringAt2226Len106"
        End Function
        Public Function DecodeStringAt2332Len22() As String
            Return "DecodeStringAt2332Len22"
        End Function
        Public Function DecodeStringAt2408Len34() As String
            Return "DecodeStringAt2408Len34"
        End Function
        Public Function DecodeStringAt2442Len14() As String
            Return "DecodeStringAt2442Len14"
        End Function
        Public Function DecodeStringAt2456Len46() As String
            Return "DecodeStringAt2456Len46"
        End Function
        Public Function DecodeStringAt2502Len52() As String
            Return "DecodeStringAt2502Len52"
        End Function
        Public Function DecodeStringAt2554Len258() As String
            Return "DecodeStringAt2554Len258"
        End Function
        Public Function DecodeStringAt2812Len40() As String
            Return "DecodeStringAt2812Len40"
        End Function
        Public Function DecodeStringAt2852Len6() As String
            Return "DecodeStringAt2852Len6"
        End Function
        Public Function DecodeStringAt2858Len100() As String
            Return "DecodeStringAt2858Len100"
        End Function
        Public Function DecodeStringAt2958Len4() As String
            Return "DecodeStringAt2958Len4"
        End Function
        Public Function DecodeStringAt2962Len64() As String
            Return "DecodeStringAt2962Len64"
        End Function
        Public Function DecodeStringAt3026Len62() As String
            Return "DecodeStringAt3026Len62"
        End Function
        Public Function DecodeStringAt3088Len6() As String
            Return "DecodeStringAt3088Len6"
        End Function
        Public Function DecodeStringAt3094Len42() As String
            Return "DecodeStringAt3094Len42"
        End Function
        Public Function DecodeStringAt3136Len48() As String
            Return "DecodeStringAt3136Len48"
        End Function
        Public Function DecodeStringAt3184Len4() As String
            Return "DecodeStringAt3184Len4"
        End Function
        Public Function DecodeStringAt3188Len26() As String
            Return "DecodeStringAt3188Len26"
        End Function
        Public Function DecodeStringAt3214Len2() As String
            Return "DecodeStringAt3214Len2"
        End Function
        Public Function DecodeStringAt3260Len58() As String
            Return "DecodeStringAt3260Len58"
        End Function
        Public Function DecodeStringAt3318Len6() As String
            Return "DecodeStringAt3318Len6"
        End Function
        Public Function DecodeStringAt3324Len64() As String
            Return "DecodeStringAt3324Len64"
        End Function
        Public Function DecodeStringAt3388Len8() As String
            Return "DecodeStringAt3388Len8"
        End Function
        Public Function DecodeStringAt3396Len4() As String
            Return "DecodeStringAt3396Len4"
        End Function
        Public Function DecodeStringAt3400Len14() As String
            Return "DecodeStringAt3400Len14"
        End Function
        Public Function DecodeStringAt3414Len206() As String
            Return "DecodeStringAt3414Len206"
        End Function
        Public Function DecodeStringAt3620Len6() As String
            Return "DecodeStringAt3620Len6"
        End Function
        Public Function DecodeStringAt3626Len48() As String
            Return "DecodeStringAt3626Len48"
        End Function
        Public Function DecodeStringAt3674Len4() As String
            Return "DecodeStringAt3674Len4"
        End Function
        Public Function DecodeStringAt3678Len38() As String
            Return "DecodeStringAt3678Len38"
        End Function
        Public Function DecodeStringAt3716Len22() As String
            Return "DecodeStringAt3716Len22"
        End Function
        Public Function DecodeStringAt3738Len26() As String
            Return "DecodeStringAt3738Len26"
        End Function
        Public Function DecodeStringAt3764Len60() As String
            Return "DecodeStringAt3764Len60"
        End Function
        Public Function DecodeStringAt3824Len30() As String
            Return "DecodeStringAt3824Len30"
        End Function
        Public Function DecodeStringAt3854Len64() As String
            Return "DecodeStringAt3854Len64"
        End Function
        Public Function DecodeStringAt3938Len44() As String
            Return "DecodeStringAt3938Len44"
        End Function
        Public Function DecodeStringAt3982Len50() As String
            Return "DecodeStringAt3982Len50"
        End Function
    End Module
End Namespace
