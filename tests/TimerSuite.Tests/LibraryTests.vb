' Tests of the GarvaNex.Common library's jobs (L1-L8).
Imports GarvaNex.Common

Public Class LibraryTests
    <Fact>
    Public Sub ByteLength_CountsShiftJis()
        Assert.Equal(6, C_ByteLength.GetByteLength("あいう"))
    End Sub
End Class
