' The program reads some of its text through App.Resources.StringTable. That hidden text is not part
' of this source and is not recovered here: each accessor returns its own name as a placeholder.
Namespace Global.App.Resources

    ''' <summary>
    ''' Being a Module inside Global.App.Resources, its functions are shared members: any file that
    ''' imports App.Resources can call them with or without the StringTable prefix, as frmMain does.
    ''' Each function takes no arguments and returns one constant literal equal to its own name, so
    ''' the result never varies between calls and is never Nothing or empty.
    ''' </summary>
    Friend Module StringTable

        ''' <summary>
        ''' The literal and the function name are written separately. Renaming a function leaves its
        ''' returned text unchanged unless the literal is edited as well. A changed literal changes
        ''' what every caller shows without any change to the callers themselves.
        ''' </summary>
        Friend Function DecodeText022() As String
            Return "DecodeText022"
        End Function

        ''' <summary>
        ''' RefreshReportHeader writes this text after the value of CurrancySymbol and puts the
        ''' result into lblVariableCount. For example, with a symbol of "$", the label reads
        ''' "$DecodeText032". Editing this literal changes that label on every selection change of
        ''' cboAuditFilter.
        ''' </summary>
        Friend Function DecodeText032() As String
            Return "DecodeText032"
        End Function

        ''' <summary>
        ''' ShowWarningMessage passes this string as the prompt, the body text, of the exclamation
        ''' message box it shows after rbOutputFile is clicked while checked.
        ''' </summary>
        Friend Function DecodeText033() As String
            Return "DecodeText033"
        End Function

        ''' <summary>
        ''' The same message box uses this string as its title. The two arguments go to MsgBox in
        ''' prompt then title order, so exchanging DecodeText033 and DecodeText034 in that call
        ''' swaps the body and the caption.
        ''' </summary>
        Friend Function DecodeText034() As String
            Return "DecodeText034"
        End Function

        ''' <summary>
        ''' OnAboutLinkClicked hands this string unchanged to Process.Start through
        ''' StartProcessForUrl, so the shell receives exactly the literal below. Any exception
        ''' raised while starting it is discarded by that handler's catch.
        ''' </summary>
        Friend Function DecodeText035() As String
            Return "DecodeText035"
        End Function

        ''' <summary>
        ''' String literals are interned, so every call returns the same string instance. Comparing
        ''' results from different functions with = is False, because each literal differs.
        ''' </summary>
        Friend Function DecodeText036() As String
            Return "DecodeText036"
        End Function

        Friend Function DecodeText037() As String
            Return "DecodeText037"
        End Function

        Friend Function DecodeText038() As String
            Return "DecodeText038"
        End Function

        Friend Function DecodeText039() As String
            Return "DecodeText039"
        End Function

        Friend Function DecodeText040() As String
            Return "DecodeText040"
        End Function

        Friend Function DecodeText041() As String
            Return "DecodeText041"
        End Function

        Friend Function DecodeText042() As String
            Return "DecodeText042"
        End Function

        Friend Function DecodeText043() As String
            Return "DecodeText043"
        End Function

        Friend Function DecodeText044() As String
            Return "DecodeText044"
        End Function

        Friend Function DecodeText045() As String
            Return "DecodeText045"
        End Function

        Friend Function DecodeText046() As String
            Return "DecodeText046"
        End Function

        Friend Function DecodeText047() As String
            Return "DecodeText047"
        End Function

        Friend Function DecodeText048() As String
            Return "DecodeText048"
        End Function

        Friend Function DecodeText049() As String
            Return "DecodeText049"
        End Function

        Friend Function DecodeText050() As String
            Return "DecodeText050"
        End Function

        Friend Function DecodeText051() As String
            Return "DecodeText051"
        End Function

        Friend Function DecodeText052() As String
            Return "DecodeText052"
        End Function

        Friend Function DecodeText053() As String
            Return "DecodeText053"
        End Function

        Friend Function DecodeText054() As String
            Return "DecodeText054"
        End Function

        Friend Function DecodeText055() As String
            Return "DecodeText055"
        End Function

        Friend Function DecodeText056() As String
            Return "DecodeText056"
        End Function

        Friend Function DecodeText057() As String
            Return "DecodeText057"
        End Function

        Friend Function DecodeText058() As String
            Return "DecodeText058"
        End Function

        Friend Function DecodeText059() As String
            Return "DecodeText059"
        End Function

        Friend Function DecodeText060() As String
            Return "DecodeText060"
        End Function

        Friend Function DecodeText061() As String
            Return "DecodeText061"
        End Function

        Friend Function DecodeText062() As String
            Return "DecodeText062"
        End Function

        Friend Function DecodeText063() As String
            Return "DecodeText063"
        End Function

        Friend Function DecodeText064() As String
            Return "DecodeText064"
        End Function

        Friend Function DecodeText065() As String
            Return "DecodeText065"
        End Function

        Friend Function DecodeText066() As String
            Return "DecodeText066"
        End Function

        Friend Function DecodeText067() As String
            Return "DecodeText067"
        End Function

        Friend Function DecodeText068() As String
            Return "DecodeText068"
        End Function

        Friend Function DecodeText069() As String
            Return "DecodeText069"
        End Function

        Friend Function DecodeText070() As String
            Return "DecodeText070"
        End Function

        Friend Function DecodeText071() As String
            Return "DecodeText071"
        End Function

        Friend Function DecodeText072() As String
            Return "DecodeText072"
        End Function

        Friend Function DecodeText073() As String
            Return "DecodeText073"
        End Function

        Friend Function DecodeText074() As String
            Return "DecodeText074"
        End Function

        Friend Function DecodeText075() As String
            Return "DecodeText075"
        End Function

        Friend Function DecodeText076() As String
            Return "DecodeText076"
        End Function

        Friend Function DecodeText077() As String
            Return "DecodeText077"
        End Function

        Friend Function DecodeText078() As String
            Return "DecodeText078"
        End Function

        Friend Function DecodeText079() As String
            Return "DecodeText079"
        End Function

        Friend Function DecodeText080() As String
            Return "DecodeText080"
        End Function

        Friend Function DecodeText081() As String
            Return "DecodeText081"
        End Function

        Friend Function DecodeText082() As String
            Return "DecodeText082"
        End Function

        Friend Function DecodeText083() As String
            Return "DecodeText083"
        End Function

        Friend Function DecodeText084() As String
            Return "DecodeText084"
        End Function

        Friend Function DecodeText085() As String
            Return "DecodeText085"
        End Function

        Friend Function DecodeText086() As String
            Return "DecodeText086"
        End Function

        Friend Function DecodeText087() As String
            Return "DecodeText087"
        End Function

        Friend Function DecodeText088() As String
            Return "DecodeText088"
        End Function

        Friend Function DecodeText089() As String
            Return "DecodeText089"
        End Function

        Friend Function DecodeText090() As String
            Return "DecodeText090"
        End Function

        Friend Function DecodeText091() As String
            Return "DecodeText091"
        End Function

        Friend Function DecodeText092() As String
            Return "DecodeText092"
        End Function

        Friend Function DecodeText093() As String
            Return "DecodeText093"
        End Function

        Friend Function DecodeText094() As String
            Return "DecodeText094"
        End Function

        Friend Function DecodeText095() As String
            Return "DecodeText095"
        End Function

        Friend Function DecodeText096() As String
            Return "DecodeText096"
        End Function

        Friend Function DecodeText097() As String
            Return "DecodeText097"
        End Function

        Friend Function DecodeText098() As String
            Return "DecodeText098"
        End Function

        Friend Function DecodeText099() As String
            Return "DecodeText099"
        End Function

        Friend Function DecodeText100() As String
            Return "DecodeText100"
        End Function

        Friend Function DecodeText101() As String
            Return "DecodeText101"
        End Function

        Friend Function DecodeText102() As String
            Return "DecodeText102"
        End Function

        Friend Function DecodeText103() As String
            Return "DecodeText103"
        End Function

        Friend Function DecodeText104() As String
            Return "DecodeText104"
        End Function

        Friend Function DecodeText105() As String
            Return "DecodeText105"
        End Function

        Friend Function DecodeText106() As String
            Return "DecodeText106"
        End Function

        Friend Function DecodeText107() As String
            Return "DecodeText107"
        End Function

        Friend Function DecodeText108() As String
            Return "DecodeText108"
        End Function

        Friend Function DecodeText109() As String
            Return "DecodeText109"
        End Function

        Friend Function DecodeText111() As String
            Return "DecodeText111"
        End Function

        Friend Function DecodeText112() As String
            Return "DecodeText112"
        End Function

        Friend Function DecodeText113() As String
            Return "DecodeText113"
        End Function

        Friend Function DecodeText114() As String
            Return "DecodeText114"
        End Function

        Friend Function DecodeText115() As String
            Return "DecodeText115"
        End Function

        Friend Function DecodeText116() As String
            Return "DecodeText116"
        End Function

        Friend Function DecodeText117() As String
            Return "DecodeText117"
        End Function

        Friend Function DecodeText118() As String
            Return "DecodeText118"
        End Function

        Friend Function DecodeText119() As String
            Return "DecodeText119"
        End Function

        Friend Function DecodeText120() As String
            Return "DecodeText120"
        End Function

        Friend Function DecodeText121() As String
            Return "DecodeText121"
        End Function

        Friend Function DecodeText122() As String
            Return "DecodeText122"
        End Function

        Friend Function DecodeText123() As String
            Return "DecodeText123"
        End Function

        Friend Function DecodeText124() As String
            Return "DecodeText124"
        End Function

        Friend Function DecodeText125() As String
            Return "DecodeText125"
        End Function

        Friend Function DecodeText126() As String
            Return "DecodeText126"
        End Function

        Friend Function DecodeText127() As String
            Return "DecodeText127"
        End Function

        Friend Function DecodeText128() As String
            Return "DecodeText128"
        End Function

        Friend Function DecodeText129() As String
            Return "DecodeText129"
        End Function

        Friend Function DecodeText130() As String
            Return "DecodeText130"
        End Function

        Friend Function DecodeText131() As String
            Return "DecodeText131"
        End Function

        Friend Function DecodeText132() As String
            Return "DecodeText132"
        End Function

        Friend Function DecodeText133() As String
            Return "DecodeText133"
        End Function

        Friend Function DecodeText134() As String
            Return "DecodeText134"
        End Function

        Friend Function DecodeText135() As String
            Return "DecodeText135"
        End Function

        Friend Function DecodeText136() As String
            Return "DecodeText136"
        End Function

        Friend Function DecodeText137() As String
            Return "DecodeText137"
        End Function

        Friend Function DecodeText138() As String
            Return "DecodeText138"
        End Function

        Friend Function DecodeText139() As String
            Return "DecodeText139"
        End Function

        Friend Function DecodeText140() As String
            Return "DecodeText140"
        End Function

        Friend Function DecodeText141() As String
            Return "DecodeText141"
        End Function

        Friend Function DecodeText142() As String
            Return "DecodeText142"
        End Function

        Friend Function DecodeText143() As String
            Return "DecodeText143"
        End Function

        Friend Function DecodeText144() As String
            Return "DecodeText144"
        End Function

        Friend Function DecodeText145() As String
            Return "DecodeText145"
        End Function

        Friend Function DecodeText146() As String
            Return "DecodeText146"
        End Function

        ''' <summary>
        ''' The functions do not depend on each other or on any shared state. Adding, removing or
        ''' reordering one affects only the code that calls that function by name.
        ''' </summary>
        Friend Function DecodeText147() As String
            Return "DecodeText147"
        End Function

    End Module

End Namespace
