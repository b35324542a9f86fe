Imports System.Xml.Serialization
Imports System.Drawing
Imports System.Drawing.Rectangle
Imports System.Windows.Forms

''' <summary>
''' XmlSerializer writes only the public read/write properties, so the private fields appear in
''' the XML through the properties alone.
''' </summary>
Public Class WindowPositionInfo

    ' Class to keep window size/position/state- all public for simplicity.

    ' Keep information about which screen the window was maximised on, if any.

    ' Members:

    Private m_Location As Point
    Private m_Size As Size
    Private m_WindowState As FormWindowState
    Private m_MaximisedPoint As Point          ' Top-Left corner of the maximised window.
    Private m_WorkingArea As New List(Of Rectangle)     ' Screen configuration at time window data was saved - for change detection.

    Public Property Location() As Point
        Get
            Return m_Location
        End Get
        Set(ByVal value As Point)
            m_Location = value
        End Set
    End Property

    Public Property Size() As Size
        Get
            Return m_Size
        End Get
        Set(ByVal value As Size)
            m_Size = value
        End Set
    End Property

    Public Property WindowState() As FormWindowState
        Get
            Return m_WindowState
        End Get
        Set(ByVal value As FormWindowState)
            m_WindowState = value
        End Set
    End Property

    ''' <summary>
    ''' Set from the form's Location when saving. For a maximised window this is a point on the
    ''' screen it was maximised on.
    ''' </summary>
    Public Property MaximisedPoint() As Point
        Get
            Return m_MaximisedPoint
        End Get
        Set(ByVal value As Point)
            m_MaximisedPoint = value
        End Set
    End Property

    ''' <summary>
    ''' Filled in Screen.AllScreens order, and IdenticalScreenConfiguration compares it by
    ''' index, so the order matters.
    ''' </summary>
    Public Property WorkingArea() As List(Of Rectangle)
        Get
            Return m_WorkingArea
        End Get
        Set(ByVal value As List(Of Rectangle))
            m_WorkingArea = value
        End Set
    End Property

End Class
