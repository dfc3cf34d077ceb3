Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports DataDynamics.ActiveReports.Toc


Public Class AnimalReport
    Inherits DataDynamics.ActiveReports.ActiveReport


    ''' <summary>
    ''' Overwritten from the first data field on every fetch, so after a run it holds the last
    ''' record's ID rather than a value set through the AnimalID property.
    ''' </summary>
    Private _animalID As Integer
    ''' <summary>
    ''' Running count of fetched records. It starts at 0 and is incremented before use, so the first
    ''' animal shows as "Animal #1". Nothing in this class resets it, so a second run on the same
    ''' instance continues counting.
    ''' </summary>
    Private index As Integer = 0

    ''' <summary>
    ''' Report key passed to ImageDecoder.retrievedata together with the image file name when a
    ''' photo is loaded.
    ''' </summary>
    Private _pkreport As Guid
    Private _servermappedpath As String
    ''' <summary>
    ''' When False, FetchData never calls getimage and every record gets the blank placeholder
    ''' image.
    ''' </summary>
    Private _includeDigitalMedia As Boolean

    Public Property AnimalID() As Integer
        Get
            Return _animalID
        End Get
        Set(ByVal Value As Integer)
            _animalID = Value
        End Set
    End Property


    Public Property pkReport() As Guid
        Get
            Return Me._pkreport
        End Get
        Set(ByVal value As Guid)
            _pkreport = value
        End Set
    End Property


    Public Property IncludeDigitalMedia() As Boolean
        Get
            Return _includeDigitalMedia
        End Get
        Set(ByVal value As Boolean)
            _includeDigitalMedia = value
        End Set
    End Property

    ''' <summary>
    ''' Copied to the decoder's ServerMappedPAth before each image lookup, so it must be set before
    ''' the report runs if photos are wanted.
    ''' </summary>
    Public Property ServerMappedPath() As String
        Get
            Return _servermappedpath
        End Get
        Set(ByVal value As String)
            _servermappedpath = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        ' Must run here because the event handlers below use the section and control fields that
        ' InitializeReport fills.
        Me.InitializeReport()
    End Sub

    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter

    Private txtAnimalType As DataDynamics.ActiveReports.TextBox
    Private Label As DataDynamics.ActiveReports.Label
    Private Label1 As DataDynamics.ActiveReports.Label
    Private txtAnimalBreed As DataDynamics.ActiveReports.TextBox
    Private Label2 As DataDynamics.ActiveReports.Label
    Private txtName As DataDynamics.ActiveReports.TextBox
    Private Label3 As DataDynamics.ActiveReports.Label
    Private txtGender As DataDynamics.ActiveReports.TextBox
    Private Label4 As DataDynamics.ActiveReports.Label
    Private txtTag As DataDynamics.ActiveReports.TextBox
    Private Label5 As DataDynamics.ActiveReports.Label
    Private txtTattoo As DataDynamics.ActiveReports.TextBox
    Private lblChipProvidorName As DataDynamics.ActiveReports.Label
    Private txtChipProvidorName As DataDynamics.ActiveReports.TextBox
    Private Label7 As DataDynamics.ActiveReports.Label
    Private txtChpNumber As DataDynamics.ActiveReports.TextBox
    Private Label8 As DataDynamics.ActiveReports.Label
    Private txtHairColor As DataDynamics.ActiveReports.TextBox
    Private Label9 As DataDynamics.ActiveReports.Label
    Private txtAnimalHair As DataDynamics.ActiveReports.TextBox
    Private Label10 As DataDynamics.ActiveReports.Label
    Private txtTicketNumber As DataDynamics.ActiveReports.TextBox
    Private Label12 As DataDynamics.ActiveReports.Label
    Private txtTicketDateTime As DataDynamics.ActiveReports.TextBox
    Private Label13 As DataDynamics.ActiveReports.Label
    Private txtOwner As DataDynamics.ActiveReports.TextBox
    Private imgDigitalMedia As DataDynamics.ActiveReports.Picture
    Private lblAnimalNo As DataDynamics.ActiveReports.Label
    Private Label11 As DataDynamics.ActiveReports.Label
    Private Label6 As DataDynamics.ActiveReports.Label
    Private Label15 As DataDynamics.ActiveReports.Label
    Private txtAltered As DataDynamics.ActiveReports.TextBox
    Private Label16 As DataDynamics.ActiveReports.Label
    Private txtOffence As DataDynamics.ActiveReports.TextBox
    Private txtHasChipProvidor As DataDynamics.ActiveReports.TextBox


    Public Sub InitializeReport()
        ' Loads the design from the embedded resource with this name, which is looked up through
        ' this type's assembly.
        Me.LoadLayout(Me.GetType, "JalveZo.AnimalReport.rpx")
        ' Sections are looked up by name, so the layout must use exactly these three section
        ' names.
        Me.PageHeader = Me.Sections("PageHeader")
        Me.Detail = Me.Sections("Detail")
        Me.PageFooter = Me.Sections("PageFooter")
        ' Controls are bound by position, not by name, so indexes 0 to 34 must follow the control
        ' order in the .rpx. Adding, removing or reordering controls in the layout shifts these
        ' indexes, and then a cast fails or a field is bound to the wrong control.
        Me.txtAnimalType = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.Label = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Label1 = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.Label)
        Me.txtAnimalBreed = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.Label2 = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.Label)
        Me.txtName = CType(Me.Detail.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.Label3 = CType(Me.Detail.Controls(6), DataDynamics.ActiveReports.Label)
        Me.txtGender = CType(Me.Detail.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.Label4 = CType(Me.Detail.Controls(8), DataDynamics.ActiveReports.Label)
        Me.txtTag = CType(Me.Detail.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.Label5 = CType(Me.Detail.Controls(10), DataDynamics.ActiveReports.Label)
        Me.txtTattoo = CType(Me.Detail.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.lblChipProvidorName = CType(Me.Detail.Controls(12), DataDynamics.ActiveReports.Label)
        Me.txtChipProvidorName = CType(Me.Detail.Controls(13), DataDynamics.ActiveReports.TextBox)
        Me.Label7 = CType(Me.Detail.Controls(14), DataDynamics.ActiveReports.Label)
        Me.txtChpNumber = CType(Me.Detail.Controls(15), DataDynamics.ActiveReports.TextBox)
        Me.Label8 = CType(Me.Detail.Controls(16), DataDynamics.ActiveReports.Label)
        Me.txtHairColor = CType(Me.Detail.Controls(17), DataDynamics.ActiveReports.TextBox)
        Me.Label9 = CType(Me.Detail.Controls(18), DataDynamics.ActiveReports.Label)
        Me.txtAnimalHair = CType(Me.Detail.Controls(19), DataDynamics.ActiveReports.TextBox)
        Me.Label10 = CType(Me.Detail.Controls(20), DataDynamics.ActiveReports.Label)
        Me.txtTicketNumber = CType(Me.Detail.Controls(21), DataDynamics.ActiveReports.TextBox)
        Me.Label12 = CType(Me.Detail.Controls(22), DataDynamics.ActiveReports.Label)
        Me.txtTicketDateTime = CType(Me.Detail.Controls(23), DataDynamics.ActiveReports.TextBox)
        Me.Label13 = CType(Me.Detail.Controls(24), DataDynamics.ActiveReports.Label)
        Me.txtOwner = CType(Me.Detail.Controls(25), DataDynamics.ActiveReports.TextBox)
        Me.imgDigitalMedia = CType(Me.Detail.Controls(26), DataDynamics.ActiveReports.Picture)
        Me.lblAnimalNo = CType(Me.Detail.Controls(27), DataDynamics.ActiveReports.Label)
        Me.Label11 = CType(Me.Detail.Controls(28), DataDynamics.ActiveReports.Label)
        Me.Label6 = CType(Me.Detail.Controls(29), DataDynamics.ActiveReports.Label)
        Me.Label15 = CType(Me.Detail.Controls(30), DataDynamics.ActiveReports.Label)
        Me.txtAltered = CType(Me.Detail.Controls(31), DataDynamics.ActiveReports.TextBox)
        Me.Label16 = CType(Me.Detail.Controls(32), DataDynamics.ActiveReports.Label)
        Me.txtOffence = CType(Me.Detail.Controls(33), DataDynamics.ActiveReports.TextBox)
        Me.txtHasChipProvidor = CType(Me.Detail.Controls(34), DataDynamics.ActiveReports.TextBox)
    End Sub

    ''' <summary>
    ''' Fetches image bytes for a file name through ImageDecoder and shows them in imgDigitalMedia,
    ''' scaled to 150 pixels wide with the aspect ratio kept. When the decoder returns Nothing, a
    ''' 1x1 blank bitmap is shown instead.
    ''' </summary>
    Private Sub getimage(ByVal filename As String)

        Dim img As System.Drawing.Image
        Dim newimg As System.Drawing.Bitmap
        Dim imageData As Byte()
        Dim converter As New ImageDecoder

        converter.ServerMappedPAth = Me.ServerMappedPath


        ' A Nothing result takes the Else branch below and leaves a blank image.
        imageData = converter.retrievedata(filename, pkReport, False)

        If imageData IsNot Nothing Then
            Dim ms As System.IO.MemoryStream = New System.IO.MemoryStream(imageData, 0, imageData.Length)

            img = System.Drawing.Image.FromStream(ms)


            ' Keeps the aspect ratio at a fixed width of 150. For a 400x300 image, 300*150/400 =
            ' 112.5, which CInt rounds to the even value 112.
            Dim _my_height As Integer = CInt((img.Height * 150) / (img.Width))

            ' "/" is floating division here, so a ratio of 4.5 also counts. Tall images get a
            ' height of four times the 150 target width. For example, 100x500 would give 750 and is
            ' reset to 600.
            If (img.Height / img.Width) > 4 Then
                _my_height = 150 * 4
            End If

            ' This Bitmap constructor resamples img to exactly 150 by _my_height, so a capped tall
            ' image is squeezed vertically.
            newimg = New System.Drawing.Bitmap(img, 150, _my_height)
            ' The control keeps a clone, so disposing img and newimg next frees the working
            ' bitmaps without releasing the picture being shown.
            Me.imgDigitalMedia.Image = newimg.Clone
            img.Dispose()
            newimg.Dispose()
        Else
            ' A 1x1 bitmap replaces any earlier image, so the previous animal's photo is not
            ' carried onto this record.
            Me.imgDigitalMedia.Image = New System.Drawing.Bitmap(1, 1)
        End If
    End Sub

    ''' <summary>
    ''' Runs once per record of the data source. It numbers the animal, turns three flag fields into
    ''' Yes/No text, loads or blanks the photo, and then reapplies the custom captions.
    ''' </summary>
    Private Sub DynamicReport1_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles MyBase.FetchData
        ' The first field in the data source must be the integer animal ID; CType throws if the
        ' value cannot convert.
        Me._animalID = CType(Me.Fields(0).Value, Integer)

        Me.index += 1

        Me.lblAnimalNo.Text = "Animal #" + index.ToString

        ' A flag shows "Yes" only when its value equals "1". Null, empty or any other value, such
        ' as "0" or "Y", shows "No". Altered and Offence below follow the same rule.
        If Not (Me.Fields("HasChipProvider") Is System.DBNull.Value Or Me.Fields("HasChipProvider").ToString.Length <= 0) Then

            If Me.Fields("HasChipProvider").Value = "1" Then
                Me.txtHasChipProvidor.Text = "Yes"
            Else
                Me.txtHasChipProvidor.Text = "No"
            End If
        Else
            Me.txtHasChipProvidor.Text = "No"
        End If

        If Not (Me.Fields("Altered") Is System.DBNull.Value Or Me.Fields("Altered").ToString.Length <= 0) Then

            If Me.Fields("Altered").Value = "1" Then
                Me.txtAltered.Text = "Yes"
            Else
                Me.txtAltered.Text = "No"
            End If
        Else
            Me.txtAltered.Text = "No"
        End If


        If Not (Me.Fields("Offence") Is System.DBNull.Value Or Me.Fields("Offence").ToString.Length <= 0) Then

            If Me.Fields("Offence").Value = "1" Then
                Me.txtOffence.Text = "Yes"
            Else
                Me.txtOffence.Text = "No"
            End If

        Else
            Me.txtOffence.Text = "No"
        End If

        Dim _suffix As String
        ' A photo is loaded only when DigitalMedia is non-null and non-empty and
        ' IncludeDigitalMedia is True. Otherwise the image is blanked.
        If (Me.Fields("DigitalMedia").Value IsNot System.DBNull.Value _
            AndAlso (Not Me.Fields("DigitalMedia").Value = "") _
            AndAlso _includeDigitalMedia) Then

            If Me.Fields("DigitalMedia").Value IsNot System.DBNull.Value Then
                ' Keeps the text before the first dot and loads a .jpg with that base name,
                ' whatever the stored extension is. For example, "dog.png" becomes "dog.jpg" and
                ' "a.b.gif" becomes "a.jpg".
                _suffix = Split(CStr(Me.Fields("DigitalMedia").Value), ".")(0)
            End If
            getimage(_suffix + ".jpg")
        Else
            Me.imgDigitalMedia.Image = New System.Drawing.Bitmap(1, 1)
        End If
        ' Runs after the field values are set, on every record, so caption text and textbox
        ' visibility are reapplied from the same first row each time.
        SetCustomTitle()
    End Sub

    ''' <summary>
    ''' Caption table taken from the grandparent report in ReportStart; SetCustomTitle expects it to
    ''' be set already.
    ''' </summary>
    Private titleDataTable As DataTable


    ''' <summary>
    ''' ActiveReports raises ReportStart before any FetchData, so titleDataTable is ready when
    ''' SetCustomTitle first runs.
    ''' </summary>
    Private Sub AnimalReport_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart
        ' Casts the parent's parent, so this report only works when nested as a subreport two
        ' levels below an UberReport. Any other host makes this line throw.
        Dim parent As UberReport = CType(Me.ParentReport.ParentReport, UberReport)
        ' Takes the table at index 6 by position, so changing the table order in the parent's data
        ' set changes which captions appear here.
        titleDataTable = parent.ReportsTitleDataSet.Tables(6)
    End Sub

    ''' <summary>
    ''' Reads only row 0 of the caption table. For each column it writes the text into a caption
    ''' label and hides the paired value textbox when that text is empty. A DBNull value converts to
    ''' an empty string, so a null column also hides its textbox. With no rows nothing changes and
    ''' the layout's own captions stay.
    ''' </summary>
    Private Sub SetCustomTitle()
        If (titleDataTable.Rows.Count > 0) Then

            Try
                ' Column names must match the table exactly. A missing column throws, and the
                ' empty Catch then skips that pair and every later one, so those captions and
                ' visibilities keep their layout or previous-record state.
                If (titleDataTable.Rows(0)("AnimalName") IsNot Nothing) Then
                    Label2.Value = CType(titleDataTable.Rows(0)("AnimalName").ToString(), String)
                    If (titleDataTable.Rows(0)("AnimalName").ToString() = String.Empty) Then
                        txtName.Visible = False
                    Else
                        txtName.Visible = True
                    End If
                End If

                If (titleDataTable.Rows(0)("AnimalType") IsNot Nothing) Then
                    Label.Value = CType(titleDataTable.Rows(0)("AnimalType").ToString(), String)
                    If (titleDataTable.Rows(0)("AnimalType").ToString() = String.Empty) Then
                        txtAnimalType.Visible = False
                    Else
                        txtAnimalType.Visible = True
                    End If
                End If

                If (titleDataTable.Rows(0)("AnimalBreed") IsNot Nothing) Then
                    Label1.Value = CType(titleDataTable.Rows(0)("AnimalBreed").ToString(), String)
                    If (titleDataTable.Rows(0)("AnimalBreed").ToString() = String.Empty) Then
                        txtAnimalBreed.Visible = False
                    Else
                        txtAnimalBreed.Visible = True
                    End If
                End If

                If (titleDataTable.Rows(0)("AnimalsSex") IsNot Nothing) Then
                    Label3.Value = CType(titleDataTable.Rows(0)("AnimalsSex").ToString(), String)
                    If (titleDataTable.Rows(0)("AnimalsSex").ToString() = String.Empty) Then
                        txtGender.Visible = False
                    Else
                        txtGender.Visible = True
                    End If
                End If

                If (titleDataTable.Rows(0)("Animaltatoo") IsNot Nothing) Then
                    Label5.Value = CType(titleDataTable.Rows(0)("Animaltatoo").ToString(), String)
                    If (titleDataTable.Rows(0)("Animaltatoo").ToString() = String.Empty) Then
                        txtTattoo.Visible = False
                    Else
                        txtTattoo.Visible = True
                    End If
                End If

                If (titleDataTable.Rows(0)("AnimalTag") IsNot Nothing) Then
                    Label4.Value = CType(titleDataTable.Rows(0)("AnimalTag").ToString(), String)
                    If (titleDataTable.Rows(0)("AnimalTag").ToString() = String.Empty) Then
                        txtTag.Visible = False
                    Else
                        txtTag.Visible = True
                    End If
                End If

                ' Hiding txtHasChipProvidor here hides the Yes/No text FetchData just wrote into
                ' it; the Altered and IsAnimalOffender pairs below do the same for txtAltered and
                ' txtOffence.
                If (titleDataTable.Rows(0)("AnimalHaschipProvider") IsNot Nothing) Then
                    Label6.Value = CType(titleDataTable.Rows(0)("AnimalHaschipProvider").ToString(), String)
                    If (titleDataTable.Rows(0)("AnimalHaschipProvider").ToString() = String.Empty) Then
                        txtHasChipProvidor.Visible = False
                    Else
                        txtHasChipProvidor.Visible = True
                    End If
                End If

                If (titleDataTable.Rows(0)("ChipProviderName") IsNot Nothing) Then
                    lblChipProvidorName.Value = CType(titleDataTable.Rows(0)("ChipProviderName").ToString(), String)
                    If (titleDataTable.Rows(0)("ChipProviderName").ToString() = String.Empty) Then
                        txtChipProvidorName.Visible = False
                    Else
                        txtChipProvidorName.Visible = True
                    End If
                End If

                If (titleDataTable.Rows(0)("Altered") IsNot Nothing) Then
                    Label15.Value = CType(titleDataTable.Rows(0)("Altered").ToString(), String)
                    If (titleDataTable.Rows(0)("Altered").ToString() = String.Empty) Then
                        txtAltered.Visible = False
                    Else
                        txtAltered.Visible = True
                    End If
                End If


                If (titleDataTable.Rows(0)("IsAnimalOffender") IsNot Nothing) Then
                    Label16.Value = CType(titleDataTable.Rows(0)("IsAnimalOffender").ToString(), String)
                    If (titleDataTable.Rows(0)("IsAnimalOffender").ToString() = String.Empty) Then
                        txtOffence.Visible = False
                    Else
                        txtOffence.Visible = True
                    End If
                End If

                If (titleDataTable.Rows(0)("ChipProviderNumber") IsNot Nothing) Then
                    Label7.Value = CType(titleDataTable.Rows(0)("ChipProviderNumber").ToString(), String)
                    If (titleDataTable.Rows(0)("ChipProviderNumber").ToString() = String.Empty) Then
                        txtChpNumber.Visible = False
                    Else
                        txtChpNumber.Visible = True
                    End If
                End If

                ' AnimalsHairLength drives Label8 and txtHairColor, while AnimalsHairColor below
                ' drives Label9 and txtAnimalHair. Each pair follows the control bindings in
                ' InitializeReport, not the column names.
                If (titleDataTable.Rows(0)("AnimalsHairLength") IsNot Nothing) Then
                    Label8.Value = CType(titleDataTable.Rows(0)("AnimalsHairLength").ToString(), String)
                    If (titleDataTable.Rows(0)("AnimalsHairLength").ToString() = String.Empty) Then
                        txtHairColor.Visible = False
                    Else
                        txtHairColor.Visible = True
                    End If
                End If

                If (titleDataTable.Rows(0)("AnimalsHairColor") IsNot Nothing) Then
                    Label9.Value = CType(titleDataTable.Rows(0)("AnimalsHairColor").ToString(), String)
                    If (titleDataTable.Rows(0)("AnimalsHairColor").ToString() = String.Empty) Then
                        txtAnimalHair.Visible = False
                    Else
                        txtAnimalHair.Visible = True
                    End If
                End If

                If (titleDataTable.Rows(0)("AnimalOffenceTicketNumber") IsNot Nothing) Then
                    Label10.Value = CType(titleDataTable.Rows(0)("AnimalOffenceTicketNumber").ToString(), String)
                    If (titleDataTable.Rows(0)("AnimalOffenceTicketNumber").ToString() = String.Empty) Then
                        txtTicketNumber.Visible = False
                    Else
                        txtTicketNumber.Visible = True
                    End If
                End If

                If (titleDataTable.Rows(0)("AnimalOffenceTime") IsNot Nothing) Then
                    Label12.Value = CType(titleDataTable.Rows(0)("AnimalOffenceTime").ToString(), String)
                    If (titleDataTable.Rows(0)("AnimalOffenceTime").ToString() = String.Empty) Then
                        txtTicketDateTime.Visible = False
                    Else
                        txtTicketDateTime.Visible = True
                    End If
                End If

                If (titleDataTable.Rows(0)("AnimalsOwner") IsNot Nothing) Then
                    Label13.Value = CType(titleDataTable.Rows(0)("AnimalsOwner").ToString(), String)
                    If (titleDataTable.Rows(0)("AnimalsOwner").ToString() = String.Empty) Then
                        txtOwner.Visible = False
                    Else
                        txtOwner.Visible = True
                    End If
                End If

            Catch ex As Exception

            End Try

        End If
    End Sub

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format

    End Sub

End Class
