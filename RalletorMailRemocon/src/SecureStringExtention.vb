' Converts a SecureString to an ordinary String by copying it through a temporary unmanaged BSTR.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Security

Friend Module SecureStringExtention
    ' SecureString を 復号(?) する
    Public Function ToPlainText(ByVal [me] As SecureString) As String
        Dim bstr As IntPtr = Marshal.SecureStringToBSTR([me])
        Try
            Return Marshal.PtrToStringBSTR(bstr)
        Finally
            ' Runs even if reading fails, wiping the unmanaged copy before freeing it.
            Marshal.ZeroFreeBSTR(bstr)
        End Try
    End Function
End Module
