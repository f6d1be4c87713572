''' <summary>
''' Sizes images and positions forms relative to other windows, reading native window rectangles
''' through the user32 declarations and their structures. The Blackout class opens a translucent
''' overlay over a parent window and returns the overlay's handle. That handle later goes back into
''' Dispose, which closes the overlay and gives focus back to the parent.
''' </summary>
Module Display
    ''' <summary>
    ''' The source is stretched to (width - 2) x (height - 2) at the origin, which leaves a 2-pixel
    ''' empty strip at the right and bottom; for example, 32 x 32 draws a 30 x 30 image. Note the
    ''' height-before-width order. Any failure, such as a zero size, returns Nothing.
    ''' </summary>
    Public Function AddResizedImageToButton(ByVal src As Image, ByVal height As Integer, ByVal width As Integer) As Image
        Try
            Dim bitmap As New Bitmap(width, height)

            Dim graphics As Graphics = Graphics.FromImage(bitmap)

            graphics.DrawImage(src, 0, 0, bitmap.Width - 2, bitmap.Height - 2)
            graphics.Dispose()

            Return bitmap
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Sub CenterByHWND(ByVal inParentHWND As IntPtr, ByRef outForm As Form, Optional ByVal inResize As Boolean = False, Optional ByVal inOffset As Integer = 0)
        Try
            If Not outForm Is Nothing Then
                ' A negative offset is treated as 0, so the form is never grown past the parent's
                ' edges.
                If inOffset < 0 Then inOffset = 0

                Dim WINDOWPLACEMENT As Structs.WINDOWPLACEMENT = New Structs.WINDOWPLACEMENT
                Declares.User32_API.GetWindowPlacement(inParentHWND, WINDOWPLACEMENT)

                ' Uses the parent's restored rectangle, even when the parent is maximized. If the
                ' parent is minimized, or the placement call leaves showCmd unset, control falls
                ' to the screen-centering branch.
                If WINDOWPLACEMENT.showCmd.Equals(Structs.SW_SHOWNORMAL) Or WINDOWPLACEMENT.showCmd.Equals(Structs.SW_SHOWMAXIMIZED) Then
                    If inResize Then
                        ' With a parent rectangle of (100,50)-(900,650) and an offset of 10, the
                        ' form goes to (110,60) with a width of 780 and a height of 580.
                        outForm.Location = New System.Drawing.Point(WINDOWPLACEMENT.rcNormalPosition.Left + inOffset, WINDOWPLACEMENT.rcNormalPosition.Top + inOffset)
                        outForm.Height = WINDOWPLACEMENT.rcNormalPosition.Bottom - WINDOWPLACEMENT.rcNormalPosition.Top - (inOffset * 2)
                        outForm.Width = WINDOWPLACEMENT.rcNormalPosition.Right - WINDOWPLACEMENT.rcNormalPosition.Left - (inOffset * 2)
                    Else
                        ' Centers the form on the parent's midpoint. With the same rectangle and a
                        ' form 400 wide, left = 400 + 100 - 200 = 300. CInt rounds half values to
                        ' even.
                        Dim left As Integer = CInt(((WINDOWPLACEMENT.rcNormalPosition.Right - WINDOWPLACEMENT.rcNormalPosition.Left) / 2) + WINDOWPLACEMENT.rcNormalPosition.Left - (outForm.Width / 2))
                        Dim top As Integer = CInt(((WINDOWPLACEMENT.rcNormalPosition.Bottom - WINDOWPLACEMENT.rcNormalPosition.Top) / 2) + WINDOWPLACEMENT.rcNormalPosition.Top - (outForm.Height / 2))
                        outForm.Location = New System.Drawing.Point(left, top)
                    End If
                Else
                    ' StartPosition only has an effect if the form has not been shown yet.
                    outForm.StartPosition = FormStartPosition.CenterScreen
                    If inResize Then
                        outForm.Height = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height - (inOffset * 2)
                        outForm.Width = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - (inOffset * 2)
                    End If
                End If
            End If
        Catch ex As Exception
            ' Wraps any failure in a new exception with a fixed message and the original kept as
            ' the inner exception, so callers have to handle it.
            Throw New Exception("Internal.APP_Common.CenterByHWND()", ex)
        End Try
    End Sub

    Public Sub CenterNonModalOverOwner(ByRef outChild As Form, inOwner As Form, inOffsetX As Integer, inOffsetY As Integer)
        outChild.Owner = inOwner
        outChild.StartPosition = FormStartPosition.Manual
        ' The child is centered horizontally, but its top edge sits at the owner's vertical
        ' midpoint. For example, an owner at (100,100) that is 600 x 400, with a child 200 wide
        ' and zero offsets, puts the child at (300,300).
        outChild.Location = New Point(CInt(inOwner.Location.X + inOffsetX + ((inOwner.Width - outChild.Width) / 2)), CInt(inOwner.Location.Y + inOffsetY + (inOwner.Height / 2)))
    End Sub

    Public Class Blackout
        ''' <summary>
        ''' Passed by the settings screens as the overlay's size adjustment.
        ''' </summary>
        Public Enum BlackOutOpacity
            Med = 4
        End Enum

        ''' <summary>
        ''' Meant for native windows that may belong to another process. GetWindowRect returns
        ''' screen coordinates, and the overlay covers the whole window rectangle moved up and left
        ''' by inLocationAdjust. The overlay is shown without an owner. Any exception returns
        ''' IntPtr.Zero.
        ''' </summary>
        Public Shared Function POSShow(ByVal inParent As IntPtr, ByVal inSizeAdjust As Integer, ByVal inLocationAdjust As Integer, ByVal inAppName As String, ByVal inTitle As String) As IntPtr
            Dim r As New Structs.RECT
            Try
                If inParent.Equals(Nothing) OrElse inParent.Equals(IntPtr.Zero) Then Return IntPtr.Zero
                Declares.User32_API.GetWindowRect(inParent, r)

                Dim ofrmBlk As New frmOverlayBlackout(New Point(r.Left - inLocationAdjust, r.Top - inLocationAdjust), r.Bottom - r.Top, r.Right - r.Left, inAppName.Trim, inTitle.Trim)
                If ofrmBlk Is Nothing OrElse ofrmBlk.Handle.Equals(Nothing) Then Return IntPtr.Zero

                ofrmBlk.Show()
                Return ofrmBlk.Handle
            Catch ex As Exception
            End Try
            Return IntPtr.Zero
        End Function

        ''' <summary>
        ''' Only works for a handle that belongs to a control in this process, because FromHandle
        ''' returns Nothing for any other window and the call then returns IntPtr.Zero. The overlay
        ''' is moved right and down by inLocationAdjust, shrunk by inSizeAdjust, and owned by the
        ''' parent.
        ''' </summary>
        Public Shared Function Show(ByVal inParent As IntPtr, ByVal inSizeAdjust As Integer, ByVal inLocationAdjust As Integer, ByVal inAppName As String, ByVal inTitle As String) As IntPtr
            Try
                If inParent.Equals(Nothing) OrElse inParent.Equals(IntPtr.Zero) Then Return IntPtr.Zero
                Dim parentControl As Control = Control.FromHandle(inParent)
                If parentControl Is Nothing Then Return IntPtr.Zero

                Dim ofrmBlk As New frmOverlayBlackout(New Point(parentControl.Location.X + inLocationAdjust, parentControl.Location.Y + inLocationAdjust), parentControl.Height - inSizeAdjust, parentControl.Width - inSizeAdjust, inAppName.Trim, inTitle.Trim)
                If ofrmBlk Is Nothing OrElse ofrmBlk.Handle.Equals(Nothing) Then Return IntPtr.Zero

                ofrmBlk.Show(parentControl)
                Return ofrmBlk.Handle
            Catch ex As Exception
            End Try
            Return IntPtr.Zero
        End Function

        ''' <summary>
        ''' Disposes the control only if its exact runtime type is the overlay form, so other
        ''' windows and subclasses are left alone. Focus then goes back to the parent, and errors
        ''' are ignored.
        ''' </summary>
        Public Shared Sub Dispose(ByVal inBlkHWND As IntPtr, ByVal inParHWND As IntPtr)
            Try
                Dim blkControl As Control = Control.FromHandle(inBlkHWND)
                If Not blkControl Is Nothing Then
                    If blkControl.GetType.Equals(GetType(frmOverlayBlackout)) Then
                        blkControl.Dispose()
                        blkControl = Nothing
                    End If
                End If

                Dim parentControl As Control = Control.FromHandle(inParHWND)
                If Not parentControl Is Nothing Then
                    parentControl.Focus()
                    parentControl.Select()
                End If

            Catch ex As Exception
            End Try
        End Sub
    End Class
End Module
