' Lets the user load one picture, zoom and rotate it, drag a fixed 142×190 crop box over it, and
' hand the cropped area back to the caller. The full loaded bitmap is kept in _masterImg. Each
' zoom or rotation rebuilds the displayed image from it, using the size table from GetZoomSizes
' and the fit-and-centre logic of ResizeImage. The mouse handlers move the box through
' SetBoxLocation, and Paint draws the box only while the left button is held. SavePicture crops
' the displayed image at the box, sets DialogResult to OK and closes, after which the caller reads
' PreviewImage or PGByteArray.
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.IO
Imports TelmeTia.Support.UI

Namespace Support.Forms
  Friend NotInheritable Class FrmPhotoEditor : Inherits DevExpress.XtraEditors.XtraForm


#Region "Private Declarations"

    Private ReadOnly _personName As String
    ''' <summary>
    ''' Gets every window message of the form through WndProc; BtnLoadImage_Click enables it and
    ''' picks thumbnail view before showing the open dialog.
    ''' </summary>
    Private ReadOnly _extender As New FileDialogExtender

    ''' <summary>
    ''' Unscaled copy of the loaded picture; rotations change it in place and each displayed size is
    ''' resampled from it, so zoom steps never resample an already resized image. Nothing means no
    ''' picture, which EnableControls keys off.
    ''' </summary>
    Private _masterImg As Bitmap
    ''' <summary>
    ''' The 142×190 crop made by SavePicture, or Nothing when saving with no picture.
    ''' </summary>
    Private _previewImage As Bitmap
    Private _isLoading As Boolean = False
    ''' <summary>
    ''' ResetZoom sets this to 10, and LoadNewImage uses it for the first display size; later zoom
    ''' changes read Zoom1.Value directly.
    ''' </summary>
    Private _zoomValue As Integer = 1
    ''' <summary>
    ''' Maps each zoom step 0..ZOOM_INC to a display size; rebuilt on load and on each rotation
    ''' because the aspect ratio can change.
    ''' </summary>
    Private _zoomSizes As Dictionary(Of Integer, ZoomSizes)
    ''' <summary>
    ''' Keeps the zoom and paint handlers idle until a picture has loaded.
    ''' </summary>
    Private _isLoaded As Boolean = False
    ''' <summary>
    ''' True while the left button is held on the picture; it drives both box tracking in MouseMove
    ''' and drawing in Paint, and zoom changes or moves clear it.
    ''' </summary>
    Private _isKeyDown As Boolean = False
    ''' <summary>
    ''' Top-left of the crop box in PbMain coordinates; SavePicture also uses it as the crop origin.
    ''' </summary>
    Private _prvBoxLeft As Integer
    Private _prvBoxTop As Integer


    ''' <summary>
    ''' Number of zoom steps: the slider runs 0..20, GetZoomSizes makes 21 entries, and step 10 is
    ''' the midpoint that ResetZoom selects.
    ''' </summary>
    Private Const ZOOM_INC As Integer = 20
    ''' <summary>
    ''' Width and height of the crop box and of the saved image.
    ''' </summary>
    Private Const PREVIEWWIDTH As Integer = 142
    Private Const PREVIEWHEIGHT As Integer = 190

#End Region

  
    ''' <summary>
    ''' The base class handles each message first, then the extender sees it too.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
      MyBase.WndProc(m)
      _extender.WndProc(m)
    End Sub


#Region "Photo Edit PopUp"

    Private Sub FrmPhotoGall_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
      Try
        Using _UI As New HourglassHelper
          FormHelper.SetupFormHelp(Me, False)
          lblCaption.Text = _personName
          lblCaption.BackColor = SkinsHelper.ToolTipBackColor
          lblCaption.Appearance.BorderColor = SkinsHelper.GridBorder
          PbMain.AllowDrop = True
          Zoom1.Properties.Maximum = ZOOM_INC
          ResetZoom()
          EnableControls()
          ' Negating the picture offset puts the box at the visible top-left corner when the
          ' picture is scrolled, e.g. Left = -50 gives a box at x = 50.
          _prvBoxLeft = PbMain.Left * -1
          _prvBoxTop = PbMain.Top * -1
        End Using

      Catch ex As Exception
        ExceptionForm.ShowDialog(Me, ex, "FrmPhotoGallery.FrmPhotoGall_Load", "Error", "")
      End Try
    End Sub

    ''' <summary>
    ''' The trimmed name becomes the caption; a Nothing name throws here.
    ''' </summary>
    Public Sub New(ByVal personName As String)
      _personName = personName.Trim

      'This call is required by the Windows Form Designer.
      InitializeComponent()

      'Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Scrolls back to the top and puts the slider on the middle step.
    ''' </summary>
    Private Sub ResetZoom()
      Try

        XtraScrollableControl1.VerticalScroll.Value = 0
        Zoom1.Properties.Maximum = ZOOM_INC
        Zoom1.Value = 10
        _zoomValue = 10
      Catch ex As Exception
        ExceptionForm.ShowDialog(Me, ex, "FrmPhotoGallery.ResetZoom", "Error", "")
      End Try
    End Sub

    Private Sub Zoom1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Zoom1.Click
      PbMain.Focus()
    End Sub

    ''' <summary>
    ''' The old displayed bitmap is disposed only after the new one is assigned, so PbMain never
    ''' shows a disposed image; clearing _isKeyDown hides the box, whose old spot may not fit the
    ''' new size.
    ''' </summary>
    Private Sub Zoom1_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Zoom1.EditValueChanged
      If _isLoaded AndAlso _masterImg IsNot Nothing Then
        Dim oldImg As Image = PbMain.Image
        PbMain.Image = ResizeImage(_masterImg, _zoomSizes(Zoom1.Value).Width, _zoomSizes(Zoom1.Value).Height)
        If oldImg IsNot Nothing Then
          oldImg.Dispose()
        End If
        _isKeyDown = False
        PbMain.Invalidate()
      End If
    End Sub

    ''' <summary>
    ''' Only the first dropped file is used, and the extension check ignores case, e.g. "Photo.jpeg"
    ''' gives "JPEG"; other types are dropped silently.
    ''' </summary>
    Private Sub PbMain_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles PbMain.DragDrop, XtraScrollableControl1.DragDrop
      Dim files() As String = e.Data.GetData(DataFormats.FileDrop)
      Dim file As String = files.GetValue(0).ToString()
      Dim ext As String = Path.GetExtension(file).Replace(".", "").ToUpper
      If (ext = "JPG" OrElse ext = "GIF" OrElse ext = "BMP" OrElse ext = "JPEG" OrElse ext = "PNG") Then
        LoadNewImage(file)
      End If
    End Sub


    ''' <summary>
    ''' Only file lists get the Copy effect; any other data keeps the default effect and is refused.
    ''' </summary>
    Private Sub PbMain_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles PbMain.DragEnter, XtraScrollableControl1.DragEnter
      If e.Data.GetDataPresent(DataFormats.FileDrop) Then
        e.Effect = DragDropEffects.Copy
      End If
    End Sub

    Private Sub PbMain_LocationChanged(sender As Object, e As EventArgs) Handles PbMain.LocationChanged
      If _isLoading Then
        EnableControls()
      End If
    End Sub

    ''' <summary>
    ''' A left press starts tracking and centres the box on the pointer.
    ''' </summary>
    Private Sub PbMain_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PbMain.MouseDown
      If e.Button = MouseButtons.Left Then
        _isKeyDown = True
        SetBoxLocation(e.X, e.Y)
      End If
    End Sub

    Private Sub PbMain_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PbMain.MouseMove
      Try
        If _isKeyDown Then
          SetBoxLocation(e.X, e.Y)
        End If
      Catch ex As Exception
        ExceptionForm.ShowDialog(Me, ex, "FrmPhotoGallery.PbMain_MouseDown", "Error", "")
      End Try
    End Sub

    ''' <summary>
    ''' The box stays at its last position, which is the area SavePicture crops.
    ''' </summary>
    Private Sub PbMain_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PbMain.MouseUp
      Cursor = Cursors.Default
      _isKeyDown = False
    End Sub

    ''' <summary>
    ''' Scrolling moves PbMain, so tracking stops and the picture repaints.
    ''' </summary>
    Private Sub PbMain_Move(ByVal sender As Object, ByVal e As EventArgs) Handles PbMain.Move
      _isKeyDown = False
      PbMain.Invalidate()
    End Sub

    ''' <summary>
    ''' Draws a 3px box plus two 1px guide lines, 15px in from its top and bottom. They span
    ''' x+40..x+102, which is 62px centred in the 142px width (40 + 62 + 40).
    ''' </summary>
    Private Sub PbMain_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles PbMain.Paint
      Try
        If _isLoaded AndAlso _masterImg IsNot Nothing AndAlso _isKeyDown Then
          Using p As New Pen(Color.White)
            p.Width = 3
            e.Graphics.DrawRectangle(p, _prvBoxLeft, _prvBoxTop, PREVIEWWIDTH, PREVIEWHEIGHT)
          End Using
          Using p As New Pen(Color.White)
            p.Width = 1
            e.Graphics.DrawLine(p, _prvBoxLeft + 40, _prvBoxTop + 15, _prvBoxLeft + 102, _prvBoxTop + 15)
            e.Graphics.DrawLine(p, _prvBoxLeft + 40, _prvBoxTop + 175, _prvBoxLeft + 102, _prvBoxTop + 175)
          End Using
        End If
      Catch ex As Exception
        ExceptionForm.ShowDialog(Me, ex, "FrmPhotoGallery.PbMain_Paint", "Error", "")
      End Try
    End Sub

    ''' <summary>
    ''' Editing buttons and zoom are available only while a master image exists; Load and Cancel are
    ''' not affected.
    ''' </summary>
    Private Sub EnableControls()
      Dim enabled As Boolean
      If _masterImg Is Nothing Then
        enabled = False
      Else
        enabled = True
      End If

      BtnClear.Enabled = enabled
      BtnRotateLeft.Enabled = enabled
      BtnRotateRight.Enabled = enabled
      GrpZoom.Enabled = enabled
      BtnSave.Enabled = enabled
    End Sub

    ''' <summary>
    ''' Any failure here, such as a file that is not an image, shows a plain message box instead of
    ''' the exception dialog.
    ''' </summary>
    Private Sub LoadNewImage(ByVal imgLocation As String)
      Try
        Using _UI As New HourglassHelper
          ResetZoom()
          ' An Image made by FromStream needs its stream kept open, so it is copied into a new
          ' Bitmap (keeping its DPI) before the stream closes.
          Using fs As New FileStream(imgLocation, FileMode.Open, FileAccess.Read)
            Using srcImg As Image = Image.FromStream(fs)
              _masterImg = New Bitmap(srcImg)
              _masterImg.SetResolution(srcImg.HorizontalResolution, srcImg.VerticalResolution)
            End Using
            _zoomSizes = GetZoomSizes(_masterImg, ZOOM_INC)
            PbMain.Image = ResizeImage(_masterImg, _zoomSizes(_zoomValue).Width, _zoomSizes(_zoomValue).Height)
            _isLoading = False
            EnableControls()
            _isLoaded = True
          End Using
        End Using
      Catch ex As Exception
        DevExpress.XtraEditors.XtraMessageBox.Show(Me.LookAndFeel, "Unable to load the image.", "Load Error!", MessageBoxButtons.OK)
      End Try
    End Sub

    ''' <summary>
    ''' Crops from the displayed, zoomed image rather than the master, so the saved pixels follow
    ''' the current zoom. The origin is clamped so the crop stays inside the bitmap: a 300px-wide
    ''' display with box left 200 gives min(200, 158) = 158.
    ''' </summary>
    Private Sub SavePicture()
      Try
        If PbMain.Image IsNot Nothing Then
          Using _ui As New HourglassHelper
            Using bmp As New Bitmap(PbMain.Image)
              Dim destRectangle As RectangleF = bmp.GetBounds(GraphicsUnit.Pixel)
              destRectangle.X = Math.Max(0, Math.Min(_prvBoxLeft, bmp.Width - PREVIEWWIDTH))
              destRectangle.Y = Math.Max(0, Math.Min(_prvBoxTop, bmp.Height - PREVIEWHEIGHT))
              destRectangle.Width = PREVIEWWIDTH
              destRectangle.Height = PREVIEWHEIGHT
              Using b As New Bitmap(PREVIEWWIDTH, PREVIEWHEIGHT, bmp.PixelFormat)
                Using g As Graphics = Drawing.Graphics.FromImage(b)
                  PbMain.Invalidate()
                  g.DrawImage(bmp, 0, 0, destRectangle, GraphicsUnit.Pixel)
                End Using
                ' Copied so the result outlives the disposed work bitmap.
                _previewImage = New Bitmap(b)
              End Using
            End Using
          End Using
        Else
          _previewImage = Nothing
        End If

        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
      Catch ex As Exception
        ExceptionForm.ShowDialog(Me, ex, "FrmPhotoGallery.BtnSave_Click", "Error", "")
      End Try
    End Sub

    ''' <summary>
    ''' Centres the box on the pointer (71 and 95 are half of 142 and 190), then clamps it. A click
    ''' at (100, 50) with PbMain at (0, 0) gives left 29 and top -45, and top is raised to 0.
    ''' </summary>
    Private Sub SetBoxLocation(x As Integer, y As Integer)
      If _masterImg IsNot Nothing Then
        _prvBoxLeft = x - 71
        _prvBoxTop = y - 95
        If _prvBoxLeft < 0 Then
          _prvBoxLeft = 0
        End If
        If (PbMain.Left * -1 - _prvBoxLeft) > 0 Then
          _prvBoxLeft = PbMain.Left * -1
        End If
        If (_prvBoxTop) < 0 Then
          _prvBoxTop = 0
        End If
        If (PbMain.Top * -1 - _prvBoxTop) > 0 Then
          _prvBoxTop = PbMain.Top * -1
        End If
        If (_prvBoxTop + PREVIEWHEIGHT) > PbMain.Height Then
          _prvBoxTop = PbMain.Height - PREVIEWHEIGHT
        End If
        If (_prvBoxLeft + PREVIEWWIDTH) > PbMain.Width Then
          _prvBoxLeft = PbMain.Width - PREVIEWWIDTH
        End If

        'Need to adjust because white lines are not showing up at bottom of the screen.
        Dim topBorder As Integer = (PbMain.Top * -1) + PanelControl1.Height
        Dim LeftBorder As Integer = (PbMain.Left * -1) + PanelControl1.Width
        Dim addToWidth As Integer = 0
        Dim addToHeight As Integer = 0

        'Scroll bar size
        If PbMain.Image.Width > PanelControl1.Width Then
          addToHeight = 22
        End If

        If PbMain.Image.Height > PanelControl1.Height Then
          addToWidth = 22
        End If

        ' These visible-area clamps run last, so they override the picture-edge clamps above.
        If (_prvBoxTop) > (topBorder - PREVIEWHEIGHT) Then
          _prvBoxTop = (topBorder - PREVIEWHEIGHT - addToHeight)
        End If

        If (_prvBoxLeft) > LeftBorder - PREVIEWWIDTH Then
          _prvBoxLeft = (LeftBorder - PREVIEWWIDTH - addToWidth)
        End If

        PbMain.Invalidate()
      End If
    End Sub

#End Region


#Region "Properties"

    ''' <summary>
    ''' Nothing until SavePicture runs, or when the dialog was saved with no picture.
    ''' </summary>
    Public ReadOnly Property PreviewImage() As Bitmap
      Get
        Return _previewImage
      End Get
    End Property

    ''' <summary>
    ''' Encodes the crop as JPEG on every read and returns a new array each time.
    ''' </summary>
    Public ReadOnly Property PGByteArray() As Byte()
      Get
        Using imgStream As New MemoryStream
          _previewImage.Save(imgStream, System.Drawing.Imaging.ImageFormat.Jpeg)
          Return imgStream.ToArray
        End Using
      End Get
    End Property

#End Region


#Region "Button Clicks"
    ''' <summary>
    ''' Leaves any earlier _previewImage unchanged.
    ''' </summary>
    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCancel.Click
      DialogResult = Windows.Forms.DialogResult.Cancel
      Me.Close()
    End Sub

    ''' <summary>
    ''' _isLoaded stays True, but the zoom and paint handlers also check _masterImg, so they stay
    ''' idle after clearing.
    ''' </summary>
    Private Sub BtnClear_Click(sender As Object, e As EventArgs) Handles BtnClear.Click
      PbMain.Image = Nothing
      _masterImg = Nothing
      ResetZoom()
      EnableControls()
    End Sub

    ''' <summary>
    ''' The Finally block resets the process current directory to the application folder, because
    ''' browsing in the open dialog can change it.
    ''' </summary>
    Private Sub BtnLoadImage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnLoadImage.Click
      Try

        Using openFileDialog As New OpenFileDialog()

          _extender.Enabled = True
          _extender.DialogViewType = FileDialogExtender.DialogViewTypes.Thumbnails
          openFileDialog.Title = "Select picture to load"
          openFileDialog.Filter = "Image Files(*.BMP;*.JPG;*.JPEG;*.GIF;*.PNG)|*.BMP;*.JPG;*.JPEG;*.GIF;*.PNG"
          openFileDialog.Multiselect = False
          Dim dr As DialogResult = openFileDialog.ShowDialog(Me)
          If dr = DialogResult.OK Then
            LoadNewImage(openFileDialog.FileName)
            _isLoaded = True
          End If
        End Using

      Catch ex As Exception
        ExceptionForm.ShowDialog(Me, ex, "LoadImage", "Error", "")
      Finally
        Directory.SetCurrentDirectory(My.Application.Info.DirectoryPath)
      End Try
    End Sub

    ''' <summary>
    ''' Rotate270 turns the master 90° anticlockwise in place. The zoom table is rebuilt because
    ''' width and height swap, and the display is redrawn at the current slider step.
    ''' </summary>
    Private Sub BtnRotateLeft_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnRotateLeft.Click
      Try
        If _masterImg Is Nothing Then
          Exit Sub
        End If
        Using _UI As New HourglassHelper
          _masterImg.RotateFlip(RotateFlipType.Rotate270FlipNone)

          _zoomSizes = GetZoomSizes(_masterImg, ZOOM_INC)
          PbMain.Image = ResizeImage(_masterImg, _zoomSizes(Zoom1.Value).Width, _zoomSizes(Zoom1.Value).Height)
        End Using
      Catch ex As Exception
        ExceptionForm.ShowDialog(Me, ex, "FrmPhotoGall.BtnRotateLeft_Click", "Error", "")
      End Try
    End Sub

    ''' <summary>
    ''' Rotate90 turns the master 90° clockwise in place.
    ''' </summary>
    Private Sub BtnRotateRight_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnRotateRight.Click
      Try
        If _masterImg Is Nothing Then
          Exit Sub
        End If
        Using _UI As New HourglassHelper
          _masterImg.RotateFlip(RotateFlipType.Rotate90FlipNone)

          _zoomSizes = GetZoomSizes(_masterImg, ZOOM_INC)
          PbMain.Image = ResizeImage(_masterImg, _zoomSizes(Zoom1.Value).Width, _zoomSizes(Zoom1.Value).Height)
        End Using
      Catch ex As Exception
        ExceptionForm.ShowDialog(Me, ex, "FrmPhotoGall.BtnRotateRight_Click", "Error", "")
      End Try
    End Sub

    Private Sub BtnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSave.Click
      SavePicture()
    End Sub

#End Region


#Region "Utility"

    ''' <summary>
    ''' Returns a width×height canvas with the source scaled to fit, keeping its aspect ratio, and
    ''' centred on the axis with spare room. For example, 800×400 into 400×300 gives scale 0.5 from
    ''' the width, drawn 400×200 at y = 50.
    ''' </summary>
    Friend Shared Function ResizeImage(ByVal imgPhoto As Image, ByVal width As Integer, ByVal height As Integer) As Bitmap
      Using _UI As New HourglassHelper
        ' Targets under the crop size are enlarged first, e.g. 100×100 becomes 190×190.
        If width < PREVIEWWIDTH Or height < PREVIEWHEIGHT Then
          If width = height Then
            width = PREVIEWHEIGHT
            height = PREVIEWHEIGHT
          ElseIf width > height Then
            width = PREVIEWWIDTH
          Else
            height = PREVIEWHEIGHT
          End If
        End If

        Dim sourceWidth As Integer = imgPhoto.Width
        Dim sourceHeight As Integer = imgPhoto.Height

        Dim sourceX As Integer = 0
        Dim sourceY As Integer = 0
        Dim destX As Integer = 0
        Dim destY As Integer = 0

        Dim nPercent As Single
        Dim nPercentW As Single
        Dim nPercentH As Single

        nPercentW = CSng(width) / CSng(sourceWidth)
        nPercentH = CSng(height) / CSng(sourceHeight)
        If nPercentH < nPercentW Then
          nPercent = nPercentH
          destX = System.Convert.ToInt16((width - sourceWidth * nPercent) / 2)
        Else
          nPercent = nPercentW
          destY = System.Convert.ToInt16((height - sourceHeight * nPercent) / 2)
        End If

        Dim destWidth As Integer = CInt(sourceWidth * nPercent)
        Dim destHeight As Integer = CInt(sourceHeight * nPercent)

        Using bmPhoto As New Bitmap(width, height, PixelFormat.Format24bppRgb)
          bmPhoto.SetResolution(imgPhoto.HorizontalResolution, imgPhoto.VerticalResolution)

          Using grPhoto As Graphics = Graphics.FromImage(bmPhoto)

            grPhoto.DrawImage(imgPhoto, New Rectangle(destX, destY, destWidth, destHeight), New Rectangle(sourceX, sourceY, sourceWidth, sourceHeight), GraphicsUnit.Pixel)
          End Using
          ' A copy is returned so bmPhoto can be disposed by its Using block.
          Return New Bitmap(bmPhoto)
        End Using
      End Using
    End Function

    ''' <summary>
    ''' Returns width/height times the multiplier; the Double goes through a string and back to
    ''' Integer, e.g. 400×200 with 100 gives 200.
    ''' </summary>
    Friend Shared Function GetHeight(ByVal img As Image, ByVal multiplier As Double) As Integer
      Return ((img.Width / img.Height) * multiplier).ToString
    End Function

    ''' <summary>
    ''' Builds increments+1 entries keyed 0..increments, each step adding span/(increments/2).
    ''' Landscape grows height from 190 by 20.6 per step; portrait grows width from 143 by 37;
    ''' square grows both from 190 by 32.2. The other side follows the ratio, e.g. 400×200 at step
    ''' 10 is 396 high and 792 wide.
    ''' </summary>
    Friend Shared Function GetZoomSizes(ByVal img As Image, ByVal increments As Integer) As Dictionary(Of Integer, ZoomSizes)
      Using _UI As New HourglassHelper
        Dim returnValue As New Dictionary(Of Integer, ZoomSizes)

        If img.Width > img.Height Then
          Dim prcnt As Double = img.Width / img.Height
          Dim num As Double = 206 / (increments / 2)
          For p As Integer = 0 To increments
            Dim Zoomed As New ZoomSizes
            ' CInt rounds, so step 1 adds CInt(20.6) = 21, giving height 211.
            Zoomed._height = PREVIEWHEIGHT + CInt((num * p))
            Zoomed._width = CInt(Zoomed.Height * prcnt)
            returnValue.Add(p, Zoomed)
          Next
        ElseIf img.Width < img.Height Then
          Dim prcnt As Double = img.Height / img.Width
          Dim num As Double = 370 / (increments / 2)
          For p As Integer = 0 To increments
            Dim Zoomed As New ZoomSizes
            Zoomed._width = 143 + CInt((num * p))
            Zoomed._height = CInt(Zoomed.Width * prcnt)
            returnValue.Add(p, Zoomed)
          Next
        ElseIf img.Width = img.Height Then
          Dim num As Double = 322 / (increments / 2)
          For p As Integer = 0 To increments
            Dim Zoomed As New ZoomSizes
            Zoomed._width = PREVIEWHEIGHT + CInt((num * p))
            Zoomed._height = PREVIEWHEIGHT + CInt((num * p))
            returnValue.Add(p, Zoomed)
          Next
        End If
        Return returnValue
      End Using
    End Function
#End Region

#Region "Internal Class"
    ''' <summary>
    ''' Width/height pair for one zoom step; the Friend fields are set by GetZoomSizes and read
    ''' through the read-only properties.
    ''' </summary>
    Friend NotInheritable Class ZoomSizes

      Friend _width As Integer
      Friend _height As Integer

      Public ReadOnly Property Width() As Integer
        Get
          Return _width
        End Get
      End Property

      Public ReadOnly Property Height() As Integer
        Get
          Return _height
        End Get
      End Property

    End Class

#End Region

  End Class
End Namespace
