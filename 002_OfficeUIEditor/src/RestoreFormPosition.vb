Imports System.IO
Imports System.Xml.Serialization
Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' Converts window geometry to and from XML text using XmlSerializer.
''' </summary>
Public NotInheritable Class RestoreFormPosition
    ' Static-only class

    Private Sub New()

    End Sub

    Public Shared Sub GeometryFromString(ByVal thisWindowGeometry As String, ByVal formIn As System.Windows.Forms.Form)

        ' Restores window location/size/state from given string data.

        ' Cannot set minimised or off-screen.
        ' If maximised, sets the position of the top-left corner before maximising
        '   so it only appears on this screen.

        ' Only restore size and position if the screen configuration hasn't change 
        '      since settings were saved. This is to prevent ghost windows forever on 
        '      physical screen if the configuration has changed (e.g. removing second monitor).

        Try

            ' Encoding.Default matches the encoding used by GeometryToString.
            Dim ms As New MemoryStream(System.Text.Encoding.Default.GetBytes(thisWindowGeometry))
            Dim x As New XmlSerializer(GetType(WindowPositionInfo))
            ' TryCast yields Nothing for another type, and reading wpi.WindowState then
            ' throws. Any failure here, malformed XML included, is swallowed by the empty
            ' Catch, so a bad file never stops start-up.
            Dim wpi As WindowPositionInfo = TryCast(x.Deserialize(ms), WindowPositionInfo)

            Select Case wpi.WindowState
                Case FormWindowState.Maximized
                    formIn.Location = wpi.MaximisedPoint
                    ' Manual makes the form honour the Location given here instead of its
                    ' default start placement. Size is not restored for a maximised window.
                    formIn.StartPosition = FormStartPosition.Manual
                Case FormWindowState.Normal
                    ' Position and size are restored only if every working area matches.
                    ' Otherwise the form keeps its default position and size.
                    If IdenticalScreenConfiguration(wpi.WorkingArea) Then
                        formIn.Location = wpi.Location
                        formIn.Size = wpi.Size
                        formIn.StartPosition = FormStartPosition.Manual
                    End If

            End Select

            ' GeometryToString never saves a minimised window, so data it produced holds only
            ' Normal or Maximized.
            formIn.WindowState = wpi.WindowState

        Catch

        End Try

    End Sub

    Public Shared Function GeometryToString(ByVal mainForm As System.Windows.Forms.Form) As String
        Try
            ' Not worth saving the window geometry if it's minimised.
            If mainForm.WindowState = FormWindowState.Minimized Then
                ' Nothing here, as distinct from the empty string returned on error, tells the
                ' caller to skip saving.
                Return Nothing
            End If
            ' Define window class for storing appplication data
            Dim wpi As New WindowPositionInfo()
            wpi.Location = mainForm.Location
            wpi.Size = mainForm.Size
            wpi.WindowState = mainForm.WindowState
            wpi.MaximisedPoint = mainForm.Location
            For Each s As Screen In Screen.AllScreens()
                wpi.WorkingArea.Add(s.WorkingArea)
            Next
            Dim ms As New MemoryStream()
            Dim x As New XmlSerializer(GetType(WindowPositionInfo))
            ' Save settings
            x.Serialize(ms, wpi)
            Return System.Text.Encoding.Default.GetString(ms.ToArray)

        Catch
            ' Return empty string if anything goes wrong.
            Return String.Empty
        End Try

    End Function

    ''' <summary>
    ''' For example, two saved screens and one current screen returns False before the loop
    ''' runs. Checking the count first also keeps the index within AllScreens.
    ''' </summary>
    Private Shared Function IdenticalScreenConfiguration(ByVal savedScreenInfo As List(Of Rectangle)) As Boolean

        ' Compares working area of saved screen configuration
        '    with that of the current configuration.

        If savedScreenInfo.Count <> Screen.AllScreens.Length Then
            Return False
        End If
        For i As Integer = 0 To savedScreenInfo.Count - 1
            ' Rectangles compare X, Y, Width and Height. Moving the taskbar or changing a
            ' resolution changes the working area and fails the match.
            If savedScreenInfo(i) <> Screen.AllScreens(i).WorkingArea Then
                Return False
            End If
        Next

        Return True

    End Function

End Class
