' Stand-in for Microsoft Word's automation interface (Microsoft.Office.Interop.Word), written for
' GarveLin: the enumerations the program names. Find.Execute reads Wrap and Replace as numbers,
' so values passed from other enums (coreTypes.wordWrap, coreTypes.WdReplace) must use the same
' numbers: wrap 0 = stop at the end, 1 = continue; replace 0 = none, 1 = one, 2 = all.
Namespace Microsoft.Office.Interop.Word

    Public Enum WdFindWrap
        wdFindStop = 0
        wdFindContinue = 1
    End Enum

    Public Enum WdReplace
        wdReplaceNone = 0
        wdReplaceOne = 1
        wdReplaceAll = 2
    End Enum

    Public Enum WdWindowState
        wdWindowStateNormal = 0
    End Enum

End Namespace
