' Chooses a primary key value for a new DataTable row from the non-null keys already in the table,
' read in ascending order. While the smallest key is 1 or more, new keys count down from it. After
' that they count up from the largest key. Near Integer.MaxValue the method looks for the first
' gap. -1 means no key was found, and it is also returned for any error, such as a missing column
' or values that are not integers. TableControl only inherits C_TableControl, so GetNewId can be
' reached under either name.
Imports System.Data

''' <summary>
''' データセット制御共通
''' </summary>
''' <remarks></remarks>
Public Class C_DataSetUtility

    ''' <summary>
    ''' テーブルコントロール関連共通
    ''' </summary>
    ''' <remarks></remarks>
    Public Class TableControl : Inherits C_TableControl

    End Class

End Class

''' <summary>
''' テーブルコントロール関連共通
''' </summary>
''' <remarks></remarks>
Public Class C_TableControl

    ''' <summary>
    ''' 新規主キー採番
    ''' </summary>
    ''' <param name="tbl">データテーブル</param>
    ''' <param name="fldName">主キーフィールド名</param>
    ''' <returns></returns>
    ''' <remarks> </remarks>
    Public Shared Function GetNewId(ByVal tbl As DataTable, ByVal fldName As String) As Integer

        Try

            ' Ascending order puts the smallest key at index 0 and the largest at the end, and the
            ' branches below depend on that. fldName is put into the filter and sort text
            ' unchanged.
            Dim arrRows = tbl.Select(fldName + " IS NOT NULL", fldName + " ASC")

            If arrRows.Count > 0 Then
                If CType(arrRows(0).Item(fldName), Integer) >= 1 Then

                    ' For example, keys 5 and 7 give 4, and keys 1 and 3 give 0.
                    Return CType(arrRows(0).Item(fldName), Integer) - 1

                Else

                    ' The test is done in Long so that adding 1 cannot overflow. For example, keys
                    ' 0 and 3 give 4.
                    If CType(arrRows(arrRows.Count - 1).Item(fldName), Long) + 1 < Integer.MaxValue Then

                        Return CType(arrRows(arrRows.Count - 1).Item(fldName), Integer) + 1

                    Else

                        ' This loop runs only when the largest key is Integer.MaxValue - 1 or
                        ' more. It returns one past the first key whose next neighbour is more
                        ' than 1 higher, so keys 0, 1, 4 give 2.
                        For I As Integer = 0 To arrRows.Count - 2
                            If CType(arrRows(I + 1).Item(fldName), Integer) - CType(arrRows(I).Item(fldName), Integer) > 1 Then

                                Return CType(arrRows(I).Item(fldName), Integer) + 1

                            End If
                        Next

                        Return -1

                    End If

                End If
            Else
                ' An empty table, or one whose keys are all null, starts at 0.
                Return 0
            End If

        Catch ex As Exception

            Return -1

        End Try

    End Function

End Class
