' Two resource managers, one based on ResourceManager and one on ComponentResourceManager, both
' replace the resource file name their base computes for a culture with a 32-bit hash of that
' name. Lookups therefore use the hash's decimal string as the resource name. Both classes share
' HashResourceFileName, so the same input name always maps to the same string.
Imports ZENMEFEN.Controls
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Resources
Namespace Global.c
    Friend Class HashedResourceManager
        Inherits ResourceManager

        Protected Overrides Function GetResourceFileName(ByVal culture As Globalization.CultureInfo) As String
            Return HashResourceFileName(MyBase.GetResourceFileName(culture))
        End Function

        ''' <summary>
        ''' Example: for "a" (code 97), XOR gives 97, and the rotate gives 48 plus 2147483648,
        ''' returned as "2147483696". An empty name skips the loop and returns "0".
        ''' </summary>
        Friend Shared Function HashResourceFileName(ByVal fileName As String) As String
            Dim chars As Char() = fileName.ToCharArray()
            Dim hash As UInteger = 0UI
            For i As Integer = 0 To chars.Length - 1
                hash = hash Xor CUInt(AscW(chars(i)))
                ' Rotates right by one bit, so bit 0 wraps into bit 31. Because of this, character
                ' order changes the result.
                hash = (hash >> 1) Or ((hash And 1UI) << 31)
            Next
            Return hash.ToString()
        End Function

        Public Sub New(ByVal baseName As String, ByVal assembly As Reflection.Assembly)
            MyBase.New(baseName, assembly)
        End Sub
    End Class

    Friend Class Resources
        Inherits ComponentResourceManager

        ''' <summary>
        ''' Despite its name, the parameter is the culture passed to the base lookup.
        ''' </summary>
        Protected Overrides Function GetResourceFileName(ByVal resources As Globalization.CultureInfo) As String
            Return HashedResourceManager.HashResourceFileName(MyBase.GetResourceFileName(resources))
        End Function

        Public Sub New(ByVal resourceSource As Type)
            MyBase.New(resourceSource)
        End Sub
    End Class
End Namespace
