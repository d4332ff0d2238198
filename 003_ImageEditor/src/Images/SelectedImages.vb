Imports System.Collections.Generic

Namespace Images
    ''' <summary>
    ''' The set of selected images of one Workspace. Enumeration and Item follow the order of Add.
    ''' ZOrderList and TopMost follow the order of the parent's Images.
    ''' </summary>
    Public Class SelectedImages
        Implements IEnumerable

#Region "Members"

        Private pobjItems As New ArrayList
        Private pobjParent As Workspace
#End Region

#Region "Constructors"

        Friend Sub New(ByVal objParent As Workspace)
            pobjParent = objParent
        End Sub
#End Region

#Region "Methods"

        ''' <summary>
        ''' This method snaps all currently selected images to the front of the Image collection.  This method preserves the current Z-Order of the images.
        ''' </summary>
        Public Sub BringToFront()

            ' Works up from the bottom of the selection, so each image lands above the one moved
            ' before it. The relative order of the selected images is kept.
            For Each objImage As Image In ZOrderList()
                objImage.BringToFront()
            Next
        End Sub
        ''' <summary>
        ''' This method moves the current selection forward by one z-order in the Image collection.  This method preserves the current Z-Order of the images.
        ''' </summary>
        Public Sub BringForward()

            Dim objLast As Image = Nothing

            For Each objImage As Image In ReverseZOrderList()
                ' Walks the selection topmost first. An image is left in place when IsNextBelow
                ' reports it next to the image handled just before. objLast moves on even for
                ' images left in place.
                If objLast Is Nothing OrElse objImage.IsNextBelow(objLast) = False Then
                    objImage.BringForward()
                End If
                objLast = objImage
            Next
        End Sub
        ''' <summary>
        ''' This method snaps all currently selected images to the backmost of the Image collection.  This method preserves the current Z-Order of the images.
        ''' </summary>
        Public Sub SendToBack()

            ' Works down from the topmost selected image, so the bottommost one is sent back last
            ' and ends at the very back. Relative order is kept.
            For Each objImage As Image In ReverseZOrderList()
                objImage.SendToBack()
            Next
        End Sub
        ''' <summary>
        ''' This method moves the current selection backwards by one z-order in the Image collection. This method preserves the current Z-Order of the images.
        ''' </summary>
        Public Sub SendBackwards()

            Dim objLast As Image = Nothing

            For Each objImage As Image In ZOrderList()
                ' Mirror of BringForward. Walks bottom first and leaves an image in place when
                ' IsNextAbove reports it next to the image handled just before.
                If objLast Is Nothing OrElse objImage.IsNextAbove(objLast) = False Then
                    objImage.SendBackwards()
                End If
                objLast = objImage
            Next
        End Sub
        ''' <summary>
        ''' Adds an image to the selection.
        ''' </summary>
        ''' <param name="objImage">The image object to be added to the selection.</param>
        Public Sub Add(ByVal objImage As Image)

            If objImage Is Nothing Then
                Throw New ArgumentNullException
            End If

            ' A duplicate is rejected with an exception rather than ignored.
            If pobjItems.Contains(objImage) Then
                Throw New ArgumentException("Image already exists")
            End If

            pobjItems.Add(objImage)
            pobjParent.Invalidate()
        End Sub
        ''' <summary>
        ''' Removes an image from the selection.
        ''' </summary>
        ''' <param name="objImage">The image object to be removed from the selection.</param>
        Public Sub Remove(ByVal objImage As Image)

            If objImage Is Nothing Then
                Throw New ArgumentNullException
            End If
            ' Removing an image that is not in the selection does nothing.
            pobjItems.Remove(objImage)
            pobjParent.Invalidate()
        End Sub
        ''' <summary>
        ''' Clears the entire selection.
        ''' </summary>
        Public Sub Clear()
            pobjItems.Clear()
            pobjParent.Invalidate()
        End Sub
        ''' <summary>
        ''' This function checks the given image exists in the selection.
        ''' </summary>
        ''' <param name="objImage">The image object to be checked for.</param>
        Public Function Exists(ByVal objImage As Image) As Boolean

            If objImage Is Nothing Then
                Throw New ArgumentNullException
            End If
            Return pobjItems.Contains(objImage)
        End Function
#End Region

#Region "Properties"

        Default Public ReadOnly Property Item(ByVal intIndex As Integer) As Image
            Get
                Return CType(pobjItems.Item(intIndex), Image)
            End Get
        End Property
        Public ReadOnly Property Count() As Integer
            Get
                Return pobjItems.Count
            End Get
        End Property
        Public ReadOnly Property TopMost() As Image
            Get
                ' The selection must not be empty. With no image selected, index 0 of the empty
                ' array throws.
                Return ReverseZOrderList()(0)
            End Get
        End Property
        Friend Function ZOrderList() As Image()

            Dim lstImages As New List(Of Image)


            ' Reads the IsSelected flags of the parent's images, not pobjItems, so the result
            ' follows the Images order.
            For Each objImage As Image In pobjParent.Images
                If objImage.IsSelected Then lstImages.Add(objImage)
            Next

            Return lstImages.ToArray

        End Function
        Private Function ReverseZOrderList() As Image()

            Dim lstImages As New List(Of Image)


            For Each objImage As Image In pobjParent.Images
                ' Inserting at the front reverses the order, so the topmost selected image comes
                ' first.
                If objImage.IsSelected Then lstImages.Insert(0, objImage)
            Next

            Return lstImages.ToArray


        End Function
#End Region

#Region "IEnumerable Implementation"

        Private Function System_Collections_IEnumerable_GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return pobjItems.GetEnumerator
        End Function
#End Region

    End Class
End Namespace
