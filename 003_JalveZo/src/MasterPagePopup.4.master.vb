Imports System.Collections.Generic
Imports System.Xml
Imports Microsoft.VisualBasic
Imports System
Imports System.Web.UI
Imports System.Web
Imports System.Web.Mail
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections
Imports System.Security.Cryptography
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Telerik.WebControls
Imports Extensibility
Imports JalteNor
Partial Public Class MasterPagePopup
    Inherits System.Web.UI.MasterPage
#Region "Member Variables"
    Private CleintControlList As ArrayList
    Private ServerControlList As ArrayList
    Protected WithEvents ContentPlaceHolder1 As Global.System.Web.UI.WebControls.ContentPlaceHolder
#End Region

#Region "Public Methods"

    'This private methods loads NickNames For The Entity in the xml doc
    Private Sub LoadAliasDataXml(ByVal xmlNickNames As Xml.XmlElement, ByVal xmlDoc As Xml.XmlDocument, ByVal entityid As String)

        'This Part Of The Code Fills The Nick Names Table With The values They Are Save In The Data Base
        Dim sqlcmd As New SqlCommand
        Dim SqlReader As SqlDataReader

        ' Each row of EntityOtherNamesList becomes one NickName element, with its NameType and
        ' Name as children.
        sqlcmd.CommandText = "dbo.[EntityOtherNamesList]"
        sqlcmd.CommandType = CommandType.StoredProcedure
        ' Sqlconnection3 is shared by all five loaders. Its ConnectionString can only be set while
        ' it is closed, so each loader must close it in its Finally before the next loader runs.
        Sqlconnection3.ConnectionString = Application("SQLConnectionString")
        sqlcmd.Connection = Sqlconnection3

        sqlcmd.Parameters.Clear()
        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@isMaster", SqlDbType.Bit, 1))
        sqlcmd.Parameters(0).Value = Session("userguid")
        ' Integer.Parse throws FormatException for an empty or non-numeric entityid, and
        ' OverflowException for a value outside Int32. Either happens before the Try, so no
        ' connection is opened.
        sqlcmd.Parameters(1).Value = Integer.Parse(entityid)
        sqlcmd.Parameters(2).Value = False

        Try
            Sqlconnection3.Open()
            SqlReader = sqlcmd.ExecuteReader

            ' An empty result adds no children, and the container element is left as it was.
            If SqlReader.HasRows Then
                While SqlReader.Read
                    Dim xmlNickNamesType, xmlNickNamesName As XmlElement
                    Dim xmlNickNameElement As Xml.XmlElement = xmlDoc.CreateElement("NickName")
                    xmlNickNameElement.SetAttribute("Id", SqlReader("pk_EntityOtherNames"))
                    ' Every loaded row starts with IsDeleted "False". IsUpdatedDB is "False" for
                    ' aliases and other IDs, and "True" for cautions, associates and features.
                    xmlNickNameElement.SetAttribute("IsUpdatedDB", "False")
                    xmlNickNameElement.SetAttribute("IsDeleted", "False")

                    xmlNickNamesType = xmlDoc.CreateElement("NameType")
                    xmlNickNamesName = xmlDoc.CreateElement("Name")

                    ' A NULL column comes back as DBNull, and DBNull does not convert to String.
                    ' Every column read into an attribute or InnerText here must therefore be
                    ' non-null.
                    xmlNickNamesType.InnerText = SqlReader("OtherNameType")
                    xmlNickNamesType.SetAttribute("Id", SqlReader("fk_OtherNameType"))

                    xmlNickNamesName.InnerText = SqlReader("Name")

                    xmlNickNameElement.AppendChild(xmlNickNamesType)
                    xmlNickNameElement.AppendChild(xmlNickNamesName)
                    xmlNickNames.AppendChild(xmlNickNameElement)

                End While
            End If
        Finally
            SqlReader.Close()
            Sqlconnection3.Close()
        End Try

    End Sub

    'This private methods loads Cautions For The Entity in the xml doc
    Private Sub LoadCautionDataXml(ByVal xmlCautions As Xml.XmlElement, ByVal xmlDoc As Xml.XmlDocument, ByVal entityid As String)

        'This Part Of The Code Fills The Cautioms Table With The values They Are Save In The Data Base
        Dim sqlcmd As New SqlCommand
        Dim SqlReader As SqlDataReader

        ' Each row of EntityCautionList becomes one Caution element, with its CautionType and Note
        ' as children.
        sqlcmd.CommandText = "dbo.[EntityCautionList]"
        sqlcmd.CommandType = CommandType.StoredProcedure
        Sqlconnection3.ConnectionString = Application("SQLConnectionString")
        sqlcmd.Connection = Sqlconnection3

        sqlcmd.Parameters.Clear()
        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@isMaster", SqlDbType.Bit, 1))
        sqlcmd.Parameters(0).Value = Session("userguid")
        sqlcmd.Parameters(1).Value = Integer.Parse(entityid)
        sqlcmd.Parameters(2).Value = False

        Try
            Sqlconnection3.Open()
            SqlReader = sqlcmd.ExecuteReader

            If SqlReader.HasRows Then
                While SqlReader.Read

                    Dim xmlCautionType, xmlCautionNote As XmlElement
                    Dim xmlCautionElement As Xml.XmlElement = xmlDoc.CreateElement("Caution")

                    xmlCautionElement.SetAttribute("Id", SqlReader("pk_EntityUseCaution"))
                    xmlCautionElement.SetAttribute("IsUpdatedDB", "True")
                    xmlCautionElement.SetAttribute("IsDeleted", "False")

                    xmlCautionType = xmlDoc.CreateElement("CautionType")
                    xmlCautionNote = xmlDoc.CreateElement("Note")


                    xmlCautionType.InnerText = SqlReader("CautionType")
                    xmlCautionType.SetAttribute("Id", SqlReader("fk_CautionType"))

                    xmlCautionNote.InnerText = SqlReader("Note")

                    xmlCautionElement.AppendChild(xmlCautionType)
                    xmlCautionElement.AppendChild(xmlCautionNote)
                    xmlCautions.AppendChild(xmlCautionElement)

                End While
            End If
        Finally
            SqlReader.Close()
            Sqlconnection3.Close()
        End Try

    End Sub

    'This private methods loads associates for the Entity in the xml doc
    Private Sub LoadAssociatesDataXml(ByVal xmlKnownAssociates As Xml.XmlElement, ByVal xmlDoc As Xml.XmlDocument, ByVal entityid As String)

        'This Part Of The Code Fills The Associates Table With The values They Are Save In The Data Base

        Dim sqlcmd As New SqlCommand
        Dim SqlReader As SqlDataReader

        ' Each row of EntityKnownAssociateList becomes one Associate element, with
        ' RelationToContact and AssociateName as children.
        sqlcmd.CommandText = "dbo.[EntityKnownAssociateList]"
        sqlcmd.CommandType = CommandType.StoredProcedure
        Sqlconnection3.ConnectionString = Application("SQLConnectionString")
        sqlcmd.Connection = Sqlconnection3

        sqlcmd.Parameters.Clear()
        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@isMaster", SqlDbType.Bit, 1))
        sqlcmd.Parameters(0).Value = Session("userguid")
        sqlcmd.Parameters(1).Value = Integer.Parse(entityid)
        sqlcmd.Parameters(2).Value = False

        Try
            Sqlconnection3.Open()
            SqlReader = sqlcmd.ExecuteReader

            If SqlReader.HasRows Then
                While SqlReader.Read

                    Dim xmlAssociateTypeElement, xmlAssociateSubjectElement As XmlElement
                    Dim xmlKnownAssociateElement As Xml.XmlElement = xmlDoc.CreateElement("Associate")
                    xmlKnownAssociateElement.SetAttribute("Id", SqlReader("pk_EntityKnownAssociate"))
                    xmlKnownAssociateElement.SetAttribute("IsUpdatedDB", "True")
                    xmlKnownAssociateElement.SetAttribute("IsDeleted", "False")

                    xmlAssociateTypeElement = xmlDoc.CreateElement("RelationToContact")
                    xmlAssociateSubjectElement = xmlDoc.CreateElement("AssociateName")

                    xmlAssociateTypeElement.InnerText = SqlReader("KnownAssociateType")
                    xmlAssociateTypeElement.SetAttribute("Id", SqlReader("fk_KnownAssociateType"))
                    xmlAssociateSubjectElement.InnerText = SqlReader("Associate")

                    xmlKnownAssociateElement.AppendChild(xmlAssociateTypeElement)
                    xmlKnownAssociateElement.AppendChild(xmlAssociateSubjectElement)
                    xmlKnownAssociates.AppendChild(xmlKnownAssociateElement)

                End While
            End If
        Finally
            SqlReader.Close()
            Sqlconnection3.Close()
        End Try

    End Sub

    'This private methods loads Features for the Entity in the xml doc
    Private Sub LoadFeaturesDataXml(ByVal xmlDistinguishingFeatures As Xml.XmlElement, ByVal xmlDoc As Xml.XmlDocument, ByVal entityid As String)

        'This Part Of Code Fill The Disingushing Features Table With The Values They Are Saved In The Data Base
        Dim sqlcmd As New SqlCommand
        Dim SqlReader As SqlDataReader

        ' Each row of EntityDistinguishingFeaturesList becomes one Feature element, with
        ' FeatureType and Description as children.
        sqlcmd.CommandText = "dbo.[EntityDistinguishingFeaturesList]"
        sqlcmd.CommandType = CommandType.StoredProcedure
        Sqlconnection3.ConnectionString = Application("SQLConnectionString")
        sqlcmd.Connection = Sqlconnection3

        sqlcmd.Parameters.Clear()
        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@isMaster", SqlDbType.Bit, 1))
        sqlcmd.Parameters(0).Value = Session("userguid")
        sqlcmd.Parameters(1).Value = Integer.Parse(entityid)
        sqlcmd.Parameters(2).Value = False
        Try
            Sqlconnection3.Open()
            SqlReader = sqlcmd.ExecuteReader

            If SqlReader.HasRows Then
                While SqlReader.Read

                    Dim xmlFeatureTypeElement, xmlFeatureDescriptionElement As XmlElement
                    Dim xmlFeatureElement As Xml.XmlElement = xmlDoc.CreateElement("Feature")
                    xmlFeatureElement.SetAttribute("Id", SqlReader("pk_EntityDistinguishingFeatures"))
                    xmlFeatureElement.SetAttribute("IsUpdatedDB", "True")
                    xmlFeatureElement.SetAttribute("IsDeleted", "False")

                    xmlFeatureTypeElement = xmlDoc.CreateElement("FeatureType")
                    xmlFeatureDescriptionElement = xmlDoc.CreateElement("Description")

                    xmlFeatureTypeElement.InnerText = SqlReader("DistinguishingFeature")
                    xmlFeatureTypeElement.SetAttribute("Id", SqlReader("fk_DistinguishingFeature"))
                    xmlFeatureDescriptionElement.InnerText = SqlReader("Description")

                    xmlFeatureElement.AppendChild(xmlFeatureTypeElement)
                    xmlFeatureElement.AppendChild(xmlFeatureDescriptionElement)
                    xmlDistinguishingFeatures.AppendChild(xmlFeatureElement)

                End While
            End If
        Finally
            SqlReader.Close()
            Sqlconnection3.Close()
        End Try

    End Sub

    'This private methods loads other IDS For The Entity in the xml doc
    Private Sub LoadOtherIDSDataXml(ByVal xmlOtherIdNumbers As Xml.XmlElement, ByVal xmlDoc As Xml.XmlDocument, ByVal entityid As String)

        'FillOtherID Numbers Table
        Dim sqlcmd As New SqlCommand
        Dim SqlReader As SqlDataReader

        ' Each row of EntityOtherIDList becomes one IdNumber element, with IdType and Number as
        ' children.
        sqlcmd.CommandText = "dbo.[EntityOtherIDList]"
        sqlcmd.CommandType = CommandType.StoredProcedure
        Sqlconnection3.ConnectionString = Application("SQLConnectionString")
        sqlcmd.Connection = Sqlconnection3

        sqlcmd.Parameters.Clear()
        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        ' Unlike the other four loaders, this procedure takes no @isMaster parameter.
        sqlcmd.Parameters(0).Value = Session("userguid")
        sqlcmd.Parameters(1).Value = Integer.Parse(entityid)

        Try
            Sqlconnection3.Open()
            SqlReader = sqlcmd.ExecuteReader
            If SqlReader.HasRows Then
                While SqlReader.Read

                    Dim xmlIDNumberTypeElement, xmlNumberElement As XmlElement
                    Dim xmlIdNumberElement As Xml.XmlElement = xmlDoc.CreateElement("IdNumber")
                    xmlIdNumberElement.SetAttribute("Id", SqlReader("pk_EntityOtherID"))
                    xmlIdNumberElement.SetAttribute("IsUpdatedDB", "False")
                    xmlIdNumberElement.SetAttribute("IsDeleted", "False")
                    xmlIDNumberTypeElement = xmlDoc.CreateElement("IdType")
                    xmlNumberElement = xmlDoc.CreateElement("Number")
                    xmlIDNumberTypeElement.InnerText = SqlReader("IDNumberType")
                    xmlIDNumberTypeElement.SetAttribute("Id", SqlReader("fk_IDNumberType"))
                    xmlNumberElement.InnerText = SqlReader("Number")
                    xmlIdNumberElement.AppendChild(xmlIDNumberTypeElement)
                    xmlIdNumberElement.AppendChild(xmlNumberElement)
                    xmlOtherIdNumbers.AppendChild(xmlIdNumberElement)
                End While
            End If
        Finally
            SqlReader.Close()
            Sqlconnection3.Close()
        End Try
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Applies the page's field settings: hidden fields, custom labels and required flags for
    ''' server controls. It then hides the client-side controls through a startup script.
    ''' </summary>
    Private Sub CustomizeFields()

        'Initialize Both Server And Client Control ArrayLists
        CleintControlList = New ArrayList()
        ' Both lists are recreated on every call, so settings from an earlier call are not carried
        ' over.
        ServerControlList = New ArrayList()

        'Get Page Controls List
        getControls()

        'Declare required Lists
        Dim objectList As ArrayList = ServerControlList
        Dim fieldItem As Field
        Dim foundControl As Control
        Dim nonTelerikControls As New ArrayList
        ' Control types 36 to 48 are held as strings, because Contains matches with Equals against
        ' the string ControlType. Items of these types take the Else branch, where ControlLabelId
        ' names a composite control whose inner button or label gets the custom text. Type 48 is
        ' in the range but has no case there, so such items change nothing.
        For nonTelerikControlType As Int32 = 36 To 48
            nonTelerikControls.Add(nonTelerikControlType.ToString())
        Next

        'Control Customization for Server Side Controls 

        If (ServerControlList IsNot Nothing) Then
            For Each fieldItem In objectList


                If Not nonTelerikControls.Contains(fieldItem.ControlType) Then
                    foundControl = ContentPlaceHolder1.FindControl(fieldItem.ControlId)
                    ' The empty check must come first: AndAlso stops an empty ControlType from
                    ' reaching the numeric comparisons, where "" cannot be converted to a number.
                    ' Types 50 to 56 live on the master page itself, so they and their labels are
                    ' looked up with Me.FindControl instead of inside ContentPlaceHolder1.
                    If (Not fieldItem.ControlType = "" AndAlso (fieldItem.ControlType = 50 Or fieldItem.ControlType = 51 Or fieldItem.ControlType = 52 Or fieldItem.ControlType = 53 Or fieldItem.ControlType = 54 Or fieldItem.ControlType = 55 Or fieldItem.ControlType = 56)) Then
                        foundControl = Me.FindControl(fieldItem.ControlId)
                        ' The separate label is hidden only when the field is hidden and a label
                        ' id is given. It must be a Label on the master page.
                        If (fieldItem.IsVisible = False And Not fieldItem.ControlLabelId = "") Then
                            CType(Me.FindControl(fieldItem.ControlLabelId), Label).Visible = fieldItem.IsVisible
                        End If
                    End If

                    ' When the control is not found, the item is skipped entirely: no hiding, no
                    ' custom label and no required flag is applied.
                    If Not foundControl Is Nothing Then
                        'Make Field Visible = False
                        If (fieldItem.IsVisible = False) Then
                            foundControl.Visible = fieldItem.IsVisible
                        End If

                        'Change Custom Control Label 
                        If Not fieldItem.CustomLabel Is Nothing And Not (fieldItem.CustomLabel = String.Empty) Then
                            If (Not fieldItem.ControlLabelId Is Nothing And Not fieldItem.ControlLabelId = String.Empty) Then
                                If (fieldItem.ControlType = 50 Or fieldItem.ControlType = 51 Or fieldItem.ControlType = 52 Or fieldItem.ControlType = 53 Or fieldItem.ControlType = 54 Or fieldItem.ControlType = 55 Or fieldItem.ControlType = 56) Then
                                    CType(Me.FindControl(fieldItem.ControlLabelId), Label).Text = fieldItem.CustomLabel
                                Else
                                    CType(ContentPlaceHolder1.FindControl(fieldItem.ControlLabelId), Label).Text = fieldItem.CustomLabel

                                End If
                            Else
                                ' With no separate label control, the custom text goes onto the
                                ' control itself. Each type code must match the control's real
                                ' class, or CType throws InvalidCastException.
                                Select Case fieldItem.ControlType

                                    Case 4
                                        CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELCheckbox).Text = fieldItem.CustomLabel

                                    Case 12

                                        CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), CheckBox).Text = fieldItem.CustomLabel

                                    Case 13

                                        CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), RadioButton).Text = fieldItem.CustomLabel

                                    Case 14

                                        CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), Label).Text = fieldItem.CustomLabel

                                    Case 15

                                        CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), Button).Text = fieldItem.CustomLabel

                                    Case 16

                                        CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), LinkButton).Text = fieldItem.CustomLabel

                                    Case 34

                                        CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), HyperLink).Text = fieldItem.CustomLabel

                                    Case 21

                                        CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), HtmlInputButton).Value = fieldItem.CustomLabel

                                    Case 60

                                        ' GroupingText makes the panel render as a fieldset with
                                        ' this text as its legend.
                                        CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), Panel).GroupingText = fieldItem.CustomLabel

                                End Select
                            End If
                        End If

                        ' Required flags are applied whether or not the field was hidden above.
                        ' ValidateClientSide is switched on only for types 1, 2, 5 and 22.
                        Select Case fieldItem.ControlType
                            Case 1
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELTextBox).IsRequired = fieldItem.IsRequired
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELTextBox).ValidateClientSide = True
                            Case 2
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELDropDown).IsRequired = fieldItem.IsRequired
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELDropDown).ValidateClientSide = True


                            Case 3
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELDropDownTree).IsRequired = fieldItem.IsRequired

                            Case 5
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELDatePicker).IsRequired = fieldItem.IsRequired
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELDatePicker).ValidateClientSide = True

                            Case 6
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELTimePicker).IsRequired = fieldItem.IsRequired

                            Case 7
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELDateTimePicker).IsRequired = fieldItem.IsRequired

                            Case 8
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELTree).IsRequired = fieldItem.IsRequired

                            Case 22
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELNewTimePicker).IsRequired = fieldItem.IsRequired
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELNewTimePicker).ValidateClientSide = True

                            Case 23
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELQuickDateRange).IsRequired = fieldItem.IsRequired

                            Case 26
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELTreeIncident).IsRequired = fieldItem.IsRequired

                            Case 30
                                ' An AutoTypeTextbox whose id contains "attViolation" is never
                                ' required, whatever the field setting says.
                                If fieldItem.ControlId.IndexOf("attViolation") = -1 Then
                                    CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), AutoTypeTextbox).IsRequired = fieldItem.IsRequired
                                Else
                                    CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), AutoTypeTextbox).IsRequired = False
                                End If
                            Case 32
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELQuickDate).IsRequired = fieldItem.IsRequired

                            Case 33
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), AutoTypeTextBoxLocation).IsRequired = fieldItem.IsRequired
                            Case 59
                                CType(ContentPlaceHolder1.FindControl(fieldItem.ControlId), ZENMERELTreeLocation).IsRequired = fieldItem.IsRequired
                        End Select

                    End If
                Else
                    Select Case fieldItem.ControlType
                        Case "36"
                            ' In this branch ControlLabelId holds the id of the composite control,
                            ' not of a label.
                            Dim locationButtonControl As AutoTypeTextBoxLocation = ContentPlaceHolder1.FindControl(fieldItem.ControlLabelId)
                            locationButtonControl.Button.Text = fieldItem.CustomLabel
                        Case "37"
                            Dim incidentTypesButtonControl As AutoTypeTextBoxIncidentTypes = ContentPlaceHolder1.FindControl(fieldItem.ControlLabelId)
                            incidentTypesButtonControl.Button.Text = fieldItem.CustomLabel
                        Case "38"
                            Dim locationLabelControl As AutoTypeTextBoxLocation = ContentPlaceHolder1.FindControl(fieldItem.ControlLabelId)
                            locationLabelControl.Label.Text = fieldItem.CustomLabel

                        Case "39"
                            Dim incidentTypesLabelControl As AutoTypeTextBoxIncidentTypes = ContentPlaceHolder1.FindControl(fieldItem.ControlLabelId)
                            incidentTypesLabelControl.Label.Text = fieldItem.CustomLabel

                        Case "40"
                            Dim forceControl As Force = ContentPlaceHolder1.FindControl(fieldItem.ControlLabelId)
                            forceControl.button.Text = fieldItem.CustomLabel
                        Case "41"
                            Dim agencyControl As Agency = ContentPlaceHolder1.FindControl(fieldItem.ControlLabelId)
                            agencyControl.button.Text = fieldItem.CustomLabel
                        Case "42"
                            Dim autoTypeButtonControl As AutoTypeTextbox = ContentPlaceHolder1.FindControl(fieldItem.ControlLabelId)
                            autoTypeButtonControl.button.Text = fieldItem.CustomLabel

                        Case "43"
                            Dim autoTypeLabelControl As AutoTypeTextbox = ContentPlaceHolder1.FindControl(fieldItem.ControlLabelId)
                            autoTypeLabelControl.Label.Text = fieldItem.CustomLabel

                        Case "44"

                            Dim fineAmountControl As AutoTypeTextbox = ContentPlaceHolder1.FindControl(fieldItem.ControlLabelId)
                            fineAmountControl.FineAmountLabel.Text = fieldItem.CustomLabel
                            ' Hiding the fine amount hides both its label and its field. As
                            ' elsewhere, IsVisible = True leaves them as they are.
                            If (fieldItem.IsVisible = False) Then
                                fineAmountControl.FineAmountLabel.Visible = fieldItem.IsVisible
                                fineAmountControl.FineAmountField.Visible = fieldItem.IsVisible
                            End If

                        Case "45"
                            Dim treeControl As ZENMERELTree = ContentPlaceHolder1.FindControl(fieldItem.ControlLabelId)
                            treeControl.QuickCodeLabel.Text = fieldItem.CustomLabel
                        Case "46"
                            Dim incidentQuickCodeControl As ZENMERELTreeIncident = ContentPlaceHolder1.FindControl(fieldItem.ControlLabelId)
                            incidentQuickCodeControl.QuickCodeLabel.Text = fieldItem.CustomLabel
                        Case "47"
                            Dim incidentLabelControl As ZENMERELTreeIncident = ContentPlaceHolder1.FindControl(fieldItem.ControlLabelId)
                            incidentLabelControl.IncidentLabel.Text = fieldItem.CustomLabel
                    End Select
                End If
            Next
        End If

        Dim InvisibleScript As String = Me.getInvisibleScript()

        ' VB string comparison treats Nothing as equal to "", so when getInvisibleScript returns
        ' Nothing nothing is registered; an empty list still yields a script that only declares
        ' obj, and that script is registered.
        If Not InvisibleScript = "" And Not InvisibleScript = String.Empty Then

            'RegisterStartupScript
            Me.Page.ClientScript.RegisterStartupScript(GetType(String), "StartUpInvisible", InvisibleScript)
        End If
    End Sub

#End Region

#Region "Private Functions"

    Private Function getPageName() As String

        If PageUrl <> "" Then
            getPageName = PageUrl
        Else
            ' The leading character of the app-relative path is dropped, so "~/Popups/Edit.aspx"
            ' becomes "/Popups/Edit.aspx". A non-empty PageUrl takes precedence over the request
            ' path.
            getPageName = Request.AppRelativeCurrentExecutionFilePath.ToString.Substring(1)
        End If
    End Function

    ''' <summary>
    ''' Builds one startup script that hides every entry in CleintControlList by element id. It
    ''' returns Nothing when the list is Nothing.
    ''' </summary>
    Private Function getInvisibleScript() As String
        'Get Invisible control Script

        Dim ControlList As ArrayList = CleintControlList
        Dim fieldItem As Field
        Dim strScript As String
        If ControlList IsNot Nothing Then
            ' For ids "a" and "b" the result is: var
            ' obj;obj=document.getElementById('a');if(obj!=null) obj.style.display='none'
            ' ;obj=document.getElementById('b');... Ids with no matching element are skipped by
            ' the null test.
            strScript = "<script  language='javascript' type='text/javascript'> " & " var obj;"
            For Each fieldItem In ControlList
                ' display='none' hides the element on the client while it is still rendered.
                ' Server controls hidden with Visible = False are not rendered at all.
                strScript = strScript & "obj=document.getElementById('" & fieldItem.ControlId & "');" & "if(obj!=null) obj.style.display='none' ;"
            Next

            strScript = strScript & "</script>"
        End If

        Return strScript
    End Function

#End Region

End Class
