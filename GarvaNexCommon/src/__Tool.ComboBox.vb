' Wraps a display string and a value of any type as one list item for a combo box. ToString
' returns ItemDisplay, so a control that lists these objects shows that text while ItemValue
' travels with the item. The two shared functions return the property names as strings for code
' that refers to these members by name.
Imports System.ComponentModel

''' <summary>
''' コンボボックス操作共通
''' </summary>
''' <remarks></remarks>
Public Class C_ComboBoxUtility

    ''' <summary>
    ''' リストアイテム引数
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ListData

        <Description("表示テキストをオーバロード表示します")> _
        Public Overrides Function ToString() As String

            ' ItemDisplay must be set before the item is shown: if it is Nothing, this call
            ' throws.
            Return ItemDisplay.ToString

        End Function

        Private _display As String

        Private _itemValue As Object

        ''' <summary>
        ''' 表示テキスト
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Description("表示テキストエリアです")> _
        Public Property ItemDisplay() As String
            Get
                Return _display
            End Get
            Set(ByVal value As String)
                _display = value
            End Set
        End Property

        ''' <summary>
        ''' 選択値
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Description("選択値エリアです")> _
        Public Property ItemValue() As Object
            Get
                Return _itemValue
            End Get
            Set(ByVal value As Object)
                _itemValue = value
            End Set
        End Property

        Public Shared Function ItemDisplayName() As String

            ' This string must match the property name exactly, so renaming ItemDisplay without
            ' changing this text breaks any lookup by name.
            Return "ItemDisplay"

        End Function

        Public Shared Function ItemValueName() As String

            ' This string must stay equal to the ItemValue property name for the same reason.
            Return "ItemValue"

        End Function

    End Class

End Class
