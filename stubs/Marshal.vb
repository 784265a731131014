' Stand-in for COM's Marshal.ReleaseComObject. Form1 writes Runtime.InteropServices.Marshal, which
' its Imports Microsoft.Office.Interop binds here before System's Marshal, which refuses objects
' that are not COM objects. The stand-in's objects hold no COM reference count, so none is left.
Namespace Microsoft.Office.Interop.Runtime.InteropServices
    Public Module Marshal
        Public Function ReleaseComObject(o As Object) As Integer
            Return 0
        End Function
    End Module
End Namespace
