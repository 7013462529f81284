' Stand-in for the collection editor of the host's J2 assembly, which is not to be had here: a list
' of objects, a choice of Types to add, a remove button and a property grid on the selected item.
Imports System.ComponentModel

Namespace J2

    Public Class ucBaseCollectionEditor
        Inherits UserControl

        Public Event ItemAdded(ByVal sender As Object, ByVal e As EventArgs)
        Public Event ItemRemoved(ByVal sender As Object, ByVal e As EventArgs)
        Public Event CollectItemPropertyChanged(ByVal sender As Object, ByVal e As EventArgs)

        Private WithEvents cboTypes As New ComboBox With {.Name = "cboTypes", .DropDownStyle = ComboBoxStyle.DropDownList, .Width = 150}
        Private WithEvents btnAdd As New Button With {.Name = "btnAdd", .Text = "Add", .AutoSize = True}
        Private WithEvents btnRemove As New Button With {.Name = "btnRemove", .Text = "Remove", .AutoSize = True}
        Private WithEvents lstItems As New ListBox With {.Name = "lstItems", .Dock = DockStyle.Left, .Width = 150, .DisplayMember = "Name", .IntegralHeight = False}
        Private WithEvents pgItem As New PropertyGrid With {.Name = "pgItem", .Dock = DockStyle.Fill, .ToolbarVisible = False, .HelpVisible = False}
        Private _Collection As IList = Nothing
        Private _Types As Type() = New Type() {}

        Public Sub New()
            Dim pnlTop As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True}
            pnlTop.Controls.AddRange(New Control() {cboTypes, btnAdd, btnRemove})
            Controls.AddRange(New Control() {pgItem, lstItems, pnlTop})
        End Sub

        ''' <summary>The list to show; the editor keeps its own copy of the items.</summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Collection As IList
            Get
                Return _Collection
            End Get
            Set(value As IList)
                _Collection = value
                lstItems.Items.Clear()
                If value IsNot Nothing Then
                    For Each oItem As Object In value
                        lstItems.Items.Add(oItem)
                    Next
                End If
            End Set
        End Property

        ''' <summary>The types the user may add; their Name labels the add choices.</summary>
        Public Property Types As Type()
            Get
                Return _Types
            End Get
            Set(value As Type())
                _Types = value
                cboTypes.Items.Clear()
                For Each oType As Type In value
                    cboTypes.Items.Add(oType.Name)
                Next
                If cboTypes.Items.Count > 0 Then cboTypes.SelectedIndex = 0
            End Set
        End Property

        ''' <summary>The items as they stand.</summary>
        Public Function GetCollectionItems() As List(Of Object)
            Return lstItems.Items.Cast(Of Object).ToList()
        End Function

        Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
            If cboTypes.SelectedIndex < 0 Then Return
            Dim oItem As Object = Activator.CreateInstance(_Types(cboTypes.SelectedIndex).UnderlyingSystemType)
            lstItems.SelectedIndex = lstItems.Items.Add(oItem)
            RaiseEvent ItemAdded(Me, EventArgs.Empty)
        End Sub

        Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click
            If lstItems.SelectedIndex < 0 Then Return
            lstItems.Items.RemoveAt(lstItems.SelectedIndex)
            RaiseEvent ItemRemoved(Me, EventArgs.Empty)
        End Sub

        Private Sub lstItems_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstItems.SelectedIndexChanged
            If pgItem.SelectedObject IsNot Nothing Then
                For Each oProperty As PropertyDescriptor In TypeDescriptor.GetProperties(pgItem.SelectedObject)
                    oProperty.RemoveValueChanged(pgItem.SelectedObject, AddressOf Item_ValueChanged)
                Next
            End If
            pgItem.SelectedObject = lstItems.SelectedItem
            If lstItems.SelectedItem IsNot Nothing Then
                For Each oProperty As PropertyDescriptor In TypeDescriptor.GetProperties(lstItems.SelectedItem)
                    oProperty.AddValueChanged(lstItems.SelectedItem, AddressOf Item_ValueChanged)
                Next
            End If
        End Sub

        ''' <summary>A property of the selected item was set through its descriptor, as the grid does.</summary>
        Private Sub Item_ValueChanged(sender As Object, e As EventArgs)
            Dim iIndex As Integer = lstItems.Items.IndexOf(sender)
            If iIndex >= 0 Then lstItems.Items(iIndex) = sender
            RaiseEvent CollectItemPropertyChanged(Me, EventArgs.Empty)
        End Sub

    End Class

    ''' <summary>A type whose Name is the one the editor shows: the class name less its "cls" prefix.</summary>
    Public Class myTypeNameDelegator
        Inherits Reflection.TypeDelegator

        Public Sub New(ByVal oType As Type)
            MyBase.New(oType)
        End Sub

        Public Overrides ReadOnly Property Name As String
            Get
                Dim sName As String = MyBase.Name
                Return If(sName.StartsWith("cls"), sName.Substring(3), sName)
            End Get
        End Property
    End Class

End Namespace
