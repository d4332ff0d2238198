Imports DatabaseObjects
Imports DatabaseObjects.SQL

''' <summary>
''' The diagram of one airstrip: its AirstripVisualObject rows, enumerated as images in z-order.
''' Filled from the airstrip's rows on first use; SaveAll writes them back.
''' </summary>
<DistinctField("AirstripVisualObjectID", True)> <TableAttribute("AirstripVisualObject")> Public Class AirstripVisualObjects
    Inherits DatabaseObjects.Generic.DatabaseObjectsUsingAttributes(Of AirstripVisualObject)
    Implements IEnumerable(Of ImageEditor.Images.Image)

    Private pobjItems As List(Of AirstripVisualObject)
    ''' <summary>
    ''' Saved objects deleted since the last SaveAll, whose rows SaveAll removes.
    ''' </summary>
    Private pobjDeletedItems As New List(Of AirstripVisualObject)

    Friend Sub New(ByVal objParentAirstrip As Airstrip)
        MyBase.New(objParentAirstrip)
    End Sub

    Private ReadOnly Property ParentAirstrip() As Airstrip
        Get
            Return DirectCast(MyBase.Parent, Airstrip)
        End Get
    End Property

    ''' <summary>
    ''' The airstrip's visual objects in z-order; a saved airstrip's rows are read on first use.
    ''' </summary>
    Public ReadOnly Property List() As List(Of AirstripVisualObject)
        Get
            If pobjItems Is Nothing Then
                pobjItems = New List(Of AirstripVisualObject)
                If ParentAirstrip.ID <> 0 Then
                    Dim objConditions As New SQLConditions
                    objConditions.Add("AirstripID", ComparisonOperator.EqualTo, ParentAirstrip.ID)
                    pobjItems.AddRange(MyBase.ObjectsSearch(objConditions))
                    pobjItems.Sort(Function(objItem1 As AirstripVisualObject, objItem2 As AirstripVisualObject) objItem1.ZOrder.CompareTo(objItem2.ZOrder))
                End If
            End If

            Return pobjItems
        End Get
    End Property

    ''' <summary>
    ''' Adds objImage on top of the diagram; an image already held (one brought to the front
    ''' is added to its workspace again) keeps its one object, whose z-order SaveAll takes.
    ''' </summary>
    Public Function Add(ByVal objImage As ImageEditor.Images.Image) As AirstripVisualObject
        Dim objVisualObject As AirstripVisualObject = Find(objImage)
        If objVisualObject IsNot Nothing Then Return objVisualObject

        objVisualObject = New AirstripVisualObject(Me, objImage)
        List.Add(objVisualObject)
        Return objVisualObject
    End Function

    ''' <summary>
    ''' Takes objImage out of the diagram; its rows go at the next SaveAll.
    ''' </summary>
    Public Sub Delete(ByVal objImage As ImageEditor.Images.Image)
        Dim objVisualObject As AirstripVisualObject = Find(objImage)
        If objVisualObject Is Nothing Then Exit Sub

        List.Remove(objVisualObject)
        If objVisualObject.ID <> 0 Then pobjDeletedItems.Add(objVisualObject)
    End Sub

    ''' <summary>
    ''' The runway whose image objImage is, else Nothing.
    ''' </summary>
    Public Function AssociatedRunwayImage(ByVal objImage As ImageEditor.Images.Image) As AirstripRunway
        For Each objRunway As AirstripRunway In ParentAirstrip.Runways
            If objRunway.ImageIsSet AndAlso objRunway.Image Is objImage Then Return objRunway
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Writes a row and its points for each image, its z-order being its place on its workspace
    ''' or else in this list, and removes the rows of deleted images. Airstrip.Save runs it inside
    ''' its transaction, after the airstrip row.
    ''' </summary>
    Friend Sub SaveAll()
        For Each objVisualObject As AirstripVisualObject In pobjDeletedItems
            objVisualObject.PointsDelete()
            MyBase.ObjectDelete(objVisualObject)
        Next
        pobjDeletedItems.Clear()

        For intIndex As Integer = 0 To List.Count - 1
            Dim intZOrder As Integer = List(intIndex).Image.ZOrder
            If intZOrder < 0 Then intZOrder = intIndex
            List(intIndex).Save(ParentAirstrip.ID, intZOrder)
        Next
    End Sub

    Private Function Find(ByVal objImage As ImageEditor.Images.Image) As AirstripVisualObject
        For Each objVisualObject As AirstripVisualObject In List
            If objVisualObject.Image Is objImage Then Return objVisualObject
        Next

        Return Nothing
    End Function

    Protected Overrides Function ItemInstance_() As AirstripVisualObject
        Return New AirstripVisualObject(Me)
    End Function

    Private Function GetEnumerator() As IEnumerator(Of ImageEditor.Images.Image) Implements IEnumerable(Of ImageEditor.Images.Image).GetEnumerator
        Dim objImages As New List(Of ImageEditor.Images.Image)
        For Each objVisualObject As AirstripVisualObject In List
            objImages.Add(objVisualObject.Image)
        Next
        Return objImages.GetEnumerator()
    End Function

    Private Function IEnumerable_GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return Me.GetEnumerator
    End Function
End Class
