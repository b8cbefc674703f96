''' <summary>
''' Checkboxes created at runtime, each also placed on the host's controls; a box's Tag is its
''' 1-based position in the list.
''' </summary>
Public Class CheckboxArray
    Inherits System.Collections.CollectionBase

    ' Declare a variable to hold a reference to the form that hosts the array.
    Private ReadOnly HostForm As Windows.Forms.Control

    ' The constructor requires a reference to the host form.
    Public Sub New(ByVal host As Windows.Forms.Control)
        HostForm = host
    End Sub

    ' Declare a method to add a CheckBox object to the array.
    Public Function AddNewCheckBox() As Windows.Forms.CheckBox
        ' List.Add runs before Tag is set, so Tag equals the new Count; the third box gets Tag 3
        ' and maps to index 2.
        Dim NewCheckBox As New Windows.Forms.CheckBox
        ' Add the new CheckBox object to the list.
        List.Add(NewCheckBox)

        ' Place the CheckBox object on its host form.
        HostForm.Controls.Add(NewCheckBox)

        ' Add a handler for the new object's CheckedChanged event.
        AddHandler NewCheckBox.CheckedChanged, AddressOf ClickHandler
        NewCheckBox.BackColor = Color.Transparent
        ' Store the Count in the Tag property to track
        ' its initialization order.
        NewCheckBox.Tag = Count
        NewCheckBox.Anchor = System.Windows.Forms.AnchorStyles.Top

        ' On ConnectToMany a box's position is the record index; elsewhere ConnectedSurfIndices
        ' maps the position to a record.
        If Equals(HostForm, ConnectToMany) Then

            NewCheckBox.Text = SURFMainWindow.SURFNames(Count - 1)
        Else
            NewCheckBox.Text = SURFMainWindow.SURFNames(SURFMainWindow.ConnectedSurfIndices(Count - 1))
        End If

        ' Return a reference to the new CheckBox object.
        Return NewCheckBox
    End Function

    ' Declare a default property to return a reference to a specified CheckBox object.
    Default Public ReadOnly Property Item(ByVal Index As Integer) As Windows.Forms.CheckBox
        Get
            Return CType(List.Item(Index), Windows.Forms.CheckBox)
        End Get
    End Property

    ' Remove the last CheckBox of the array.
    Public Sub Remove()
        ' Only the last box is removed; an empty list is left as is.
        If (Count > 0) Then
            ' Remove the CheckBox from the host form's Control array.
            HostForm.Controls.Remove(Item(Count - 1))

            ' Remove the actual CheckBox object from the array.
            List.RemoveAt(Count - 1)
        End If
    End Sub

    ' Declare a method to handle the CheckedChanged event for checkBoxes in the list.
    Public Sub ClickHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Tag - 1 gives the flag index, so each box keeps SurfsToConnect or SurfsToSample in step
        ' with its Checked state.
        If Equals(HostForm, ConnectToMany) Then
            If CType(sender, Windows.Forms.CheckBox).Checked = True Then
                SURFMainWindow.SurfsToConnect(CType(sender, Windows.Forms.CheckBox).Tag - 1) = True
            Else
                SURFMainWindow.SurfsToConnect(CType(sender, Windows.Forms.CheckBox).Tag - 1) = False
            End If
        Else
            If CType(sender, Windows.Forms.CheckBox).Checked = True Then
                SURFMainWindow.SurfsToSample(CType(sender, Windows.Forms.CheckBox).Tag - 1) = True
            Else
                SURFMainWindow.SurfsToSample(CType(sender, Windows.Forms.CheckBox).Tag - 1) = False
            End If
        End If
    End Sub
End Class
