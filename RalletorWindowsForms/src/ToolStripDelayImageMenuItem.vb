' A menu item that loads its icon lazily. The Image getter fetches a small icon bitmap for
' DelayImagePath through NativeMethodManaged only once the item's owner exists and is visible. It
' then caches the bitmap and hands it to the base, so later reads come from the cache. Setting
' Image directly replaces the cache and skips loading.
Imports System.Drawing
Imports System.Windows.Forms
Imports Ralletor.Runtime.InteropServices

Public Class ToolStripDelayImageMenuItem
    Inherits ToolStripMenuItem

    Private _DelayImagePath As String
    Private cacheImage As Image

    Public Sub New()

    End Sub

    Public Sub New(ByVal image As Image)
        MyBase.New(image)
    End Sub

    Public Sub New(ByVal text As String)
        MyBase.New(text)
    End Sub

    Public Sub New(ByVal text As String, ByVal image As Image)
        MyBase.New(text, image)
    End Sub

    Public Sub New(ByVal text As String, ByVal image As Image, ByVal onClick As EventHandler)
        MyBase.New(text, image, onClick)
    End Sub

    Public Sub New(ByVal text As String, ByVal image As Image, ByVal dropDownItems() As ToolStripItem)
        MyBase.New(text, image, dropDownItems)
    End Sub

    Public Sub New(ByVal text As String, ByVal image As Image, ByVal onClick As EventHandler, ByVal name As String)
        MyBase.New(text, image, onClick, name)
    End Sub

    Public Sub New(ByVal text As String, ByVal image As Image, ByVal onClick As EventHandler, ByVal shortcutKeys As Keys)
        MyBase.New(text, image, onClick, shortcutKeys)
    End Sub

    ''' <summary>
    ''' The only constructor that sets the delayed image path.
    ''' </summary>
    Public Sub New(ByVal text As String, ByVal delayImagePath As String)
        MyBase.New(text)
        Me.DelayImagePath = delayImagePath
    End Sub

    Public Property DelayImagePath As String
        Get
            Return _DelayImagePath
        End Get
        Set(ByVal value As String)
            _DelayImagePath = value
        End Set
    End Property

    Public Overrides Property Image As Image
        Get

            If Me.cacheImage IsNot Nothing Then
                Return cacheImage
            End If

            ' Until the owning strip exists and is shown, no icon is fetched and Nothing is
            ' returned. A later read retries.
            If Me.Owner Is Nothing Then
                Return Nothing
            End If

            If Me.Owner.Visible = False Then
                Return Nothing
            End If

            ' If this returns Nothing, the cache stays empty and the next read tries the load
            ' again.
            cacheImage = NativeMethodManaged.GetSmallIconBitmap(Me.DelayImagePath)

            MyBase.Image = cacheImage

            Return cacheImage

        End Get

        Set(ByVal value As Image)
            ' Setting Nothing clears the cache, so the icon is reloaded from the path on the next
            ' visible read.
            cacheImage = value
            MyBase.Image = value
        End Set
    End Property

End Class
