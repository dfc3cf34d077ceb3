Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Web
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.data.sqlclient
Imports Telerik.Web.UI
Imports System.Xml
Imports System.Math
Imports Zenmerel.ReportExec.Validation
Imports System.Web.UI.WebControls

Partial Public Class CaseReportMain
    Inherits BasePage

#Region "Declarations"

    Protected WithEvents cbRetailTheft As Global.JalteNor.ZENMERELCheckbox
    Protected WithEvents tbStolenItemsValue As Global.JalteNor.ZENMERELTextBox

#End Region

#Region "Page Constants"


    ''' <summary>
    ''' Fills xmlFireInfo with one child per fire field from the first row of FireInfoReportGet.
    ''' With no row, every child is still appended empty, so the section keeps the same shape.
    ''' </summary>
    Private Sub LoadFireInfoXml(ByVal xmlDoc As XmlDocument, ByVal xmlFireInfo As XmlElement)

        Dim rdr As SqlDataReader
        Dim cmd As SqlCommand = New SqlCommand

        With cmd
            .CommandText = "dbo.[FireInfoReportGet]"
            .CommandType = CommandType.StoredProcedure
            .Connection = _sqlConn
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        End With

        'Load Parameters
        cmd.Parameters(0).Value = Me.Session("userguid")
        ' Runs before the Try, so a missing reportid (NullReferenceException) or a non-GUID value
        ' (FormatException) fails here, before the connection is opened.
        cmd.Parameters(1).Value = New Guid(Me.ViewState("reportid").ToString())

        ' All elements are created up front so that the appends after the Try work whether or not
        ' a row was read.
        Dim TimeFireDeptArrived As XmlElement = xmlDoc.CreateElement("TimeFireDeptArrived")
        Dim deDate As XmlElement = xmlDoc.CreateElement("Date")
        Dim deTime As XmlElement = xmlDoc.CreateElement("Time")
        Dim TimeFireControlled As XmlElement = xmlDoc.CreateElement("TimeFireControlled")
        Dim tcDate As XmlElement = xmlDoc.CreateElement("Date")
        Dim tcTime As XmlElement = xmlDoc.CreateElement("Time")
        Dim StructureType As XmlElement = xmlDoc.CreateElement("StructureType")
        Dim IgnitionLocation As XmlElement = xmlDoc.CreateElement("IgnitionLocation")
        Dim IgnitionSource As XmlElement = xmlDoc.CreateElement("IgnitionSource")
        Dim EstDamageAmount As XmlElement = xmlDoc.CreateElement("EstDamageAmount")
        Dim DamagedPropertyDesc As XmlElement = xmlDoc.CreateElement("DamagedPropertyDesc")
        Dim PersonStartedFire As XmlElement = xmlDoc.CreateElement("PersonStartedFire")
        Dim IsArsonSuspected As XmlElement = xmlDoc.CreateElement("IsArsonSuspected")
        Dim AlarmNature As XmlElement = xmlDoc.CreateElement("AlarmNature")
        Dim AlarmMethod As XmlElement = xmlDoc.CreateElement("AlarmMethod")
        Dim PersonReported As XmlElement = xmlDoc.CreateElement("PersonReported")
        Dim AlarmPoint As XmlElement = xmlDoc.CreateElement("AlarmPoint")
        Dim AllClear As XmlElement = xmlDoc.CreateElement("AllClear")
        Dim WasFireDeptNotified As XmlElement = xmlDoc.CreateElement("WasFireDeptNotified")
        Dim WasSecurityDeptNotified As XmlElement = xmlDoc.CreateElement("WasSecurityDeptNotified")
        Dim WasMaintenanceNotified As XmlElement = xmlDoc.CreateElement("WasMaintenanceNotified")
        Dim WasAnyoneInjured As XmlElement = xmlDoc.CreateElement("WasAnyoneInjured")
        Dim DamagedItems As XmlElement = xmlDoc.CreateElement("DamagedItems")
        Dim ItemRepairRequestNeeded As XmlElement = xmlDoc.CreateElement("ItemRepairRequestNeeded")
        Dim ItemRepairSubmiteDate As XmlElement = xmlDoc.CreateElement("SubmitDate")
        Dim srDate As XmlElement = xmlDoc.CreateElement("Date")
        Dim srTime As XmlElement = xmlDoc.CreateElement("Time")
        Dim SmokeSource As XmlElement = xmlDoc.CreateElement("SmokeSource")
        Dim WasFireOutOnArrival As XmlElement = xmlDoc.CreateElement("WasFireOutOnArrival")
        Dim FireExtinguishedBy As XmlElement = xmlDoc.CreateElement("FireExtinguishedBy")
        Dim WasFireExtUsed As XmlElement = xmlDoc.CreateElement("WasFireExtUsed")
        Dim FireExtType As XmlElement = xmlDoc.CreateElement("FireExtType")
        Dim WasFireExtCorrectType As XmlElement = xmlDoc.CreateElement("WasFireExtCorrectType")
        Dim FireExtLocation As XmlElement = xmlDoc.CreateElement("FireExtLocation")
        Dim WasFireExtReplaced As XmlElement = xmlDoc.CreateElement("WasFireExtReplaced")
        Dim WasFirePreventable As XmlElement = xmlDoc.CreateElement("WasFirePreventable")
        Dim HowWasFirePreventable As XmlElement = xmlDoc.CreateElement("HowWasFirePreventable")

        ' If Open or ExecuteReader throws, rdr is still Nothing, which is why the Finally tests it
        ' before closing.
        Try
            _sqlConn.Open()
            rdr = cmd.ExecuteReader()

            'Get Reader into Controls
            If (rdr.Read() = True) Then

                ' Columns read without a DBNull check must come back non-null; converting DBNull
                ' to String for InnerText or SetAttribute throws InvalidCastException.
                IgnitionLocation.InnerText = rdr("IgnitionLocation")
                IgnitionSource.InnerText = rdr("IgnitionSource")
                StructureType.SetAttribute("Id", rdr("fk_StructureType"))

                ' ----------------------------------------------------
                ' Checking and adding time fire controlled into xmldoc
                If rdr("timefirecontrolled") IsNot DBNull.Value Then
                    ' The value is converted to a string and parsed with the current culture; the
                    ' date part is written in the short date format of the server culture.
                    tcDate.InnerText = DateTime.Parse(rdr("timefirecontrolled")).ToShortDateString()
                    ' TimeOfDay gives a TimeSpan, so the time is written as hh:mm:ss; for example,
                    ' 14:05 becomes "14:05:00".
                    tcTime.InnerText = DateTime.Parse(rdr("timefirecontrolled")).TimeOfDay().ToString()
                End If

                ' ----------------------------------------------------
                ' Checking and adding time dept arrived in xmldoc
                If rdr("TimeFireDeptArrived") IsNot DBNull.Value Then
                    deDate.InnerText = DateTime.Parse(rdr("TimeFireDeptArrived")).ToShortDateString()
                    deTime.InnerText = DateTime.Parse(rdr("TimeFireDeptArrived")).TimeOfDay().ToString()
                End If

                ' -------------------------------------------------
                ' Checking and adding time all clear
                If rdr("TimeAllClear") IsNot DBNull.Value Then
                    ' Written as returned, with no date and time split like the other time
                    ' columns.
                    AllClear.InnerText = rdr("TimeAllClear")
                End If

                Dim oo = rdr("EstDamageAmount")

                If rdr("EstDamageAmount") IsNot DBNull.Value Then
                    ' Currency formatting follows the server culture; in en-US, 1234.5 becomes
                    ' "$1,234.50". A null amount leaves the element empty.
                    EstDamageAmount.InnerText = Format(oo, "Currency")
                Else
                    EstDamageAmount.InnerText = ""
                End If

                If (rdr("WasFireOutOnArrival") IsNot DBNull.Value) Then
                    ' A bit column turns into "True" or "False" here. A null leaves the element
                    ' empty, unlike the Id attributes below, which use -1.
                    WasFireOutOnArrival.InnerText = Convert.ToBoolean(rdr("WasFireOutOnArrival").ToString())
                End If
                DamagedItems.InnerText = rdr("DamagedItems")
                PersonStartedFire.SetAttribute("Id", rdr("fk_PersonStartedFire"))
                If (rdr("IsArsonSuspected") Is DBNull.Value) Then
                    ' Tri-state Id: -1 when null, 1 when true, 0 when false. The same scheme is
                    ' used for every Id flag in these loaders.
                    IsArsonSuspected.SetAttribute("Id", "-1")
                Else
                    IsArsonSuspected.SetAttribute("Id", IIf(rdr("IsArsonSuspected"), 1, 0))
                End If
                AlarmNature.SetAttribute("Id", rdr("fk_AlarmNature"))
                AlarmMethod.SetAttribute("Id", rdr("fk_AlarmMethod"))
                PersonReported.SetAttribute("Id", rdr("fk_PersonReported"))
                AlarmPoint.InnerText = rdr("AlarmPoint")
                If (rdr("WasFireDeptNotified") IsNot DBNull.Value) Then
                    WasFireDeptNotified.InnerText = Convert.ToBoolean(rdr("WasFireDeptNotified").ToString())
                End If
                If (rdr("WasSecurityDeptNotified") IsNot DBNull.Value) Then
                    WasSecurityDeptNotified.InnerText = Convert.ToBoolean(rdr("WasSecurityDeptNotified").ToString())
                End If

                If (rdr("WasMaintenanceNotified") IsNot DBNull.Value) Then
                    WasMaintenanceNotified.InnerText = Convert.ToBoolean(rdr("WasMaintenanceNotified").ToString())
                End If
                If (rdr("WasAnyoneInjured") Is DBNull.Value) Then
                    WasAnyoneInjured.SetAttribute("Id", "-1")
                Else
                    WasAnyoneInjured.SetAttribute("Id", IIf(rdr("WasAnyoneInjured"), 1, 0))
                End If
                DamagedPropertyDesc.InnerText = rdr("DamagedPropertyDesc")
                If (rdr("ItemRepairRequestNeeded") IsNot DBNull.Value) Then
                    ItemRepairRequestNeeded.InnerText = Convert.ToBoolean(rdr("ItemRepairRequestNeeded").ToString())
                End If


                ' -------------------------------------------------
                ' Checking and adding item repair date to xmldoc
                If rdr("ItemRepairSubmitDate") IsNot DBNull.Value Then
                    srDate.InnerText = DateTime.Parse(rdr("ItemRepairSubmitDate")).ToShortDateString()
                    srTime.InnerText = DateTime.Parse(rdr("ItemRepairSubmitDate")).TimeOfDay().ToString()
                End If

                SmokeSource.InnerText = rdr("SmokeSource")
                FireExtinguishedBy.InnerText = rdr("FireExtinguishedBy")
                If (rdr("WasFireExtUsed") IsNot DBNull.Value) Then
                    WasFireExtUsed.InnerText = Convert.ToBoolean(rdr("WasFireExtUsed").ToString())
                End If

                FireExtType.SetAttribute("Id", rdr("fk_FireExtType"))
                If (rdr("WasFireExtCorrectType") Is DBNull.Value) Then
                    WasFireExtCorrectType.SetAttribute("Id", "-1")
                Else
                    WasFireExtCorrectType.SetAttribute("Id", IIf(rdr("WasFireExtCorrectType"), 1, 0))
                End If
                If (rdr("WasFireExtReplaced") Is DBNull.Value) Then
                    WasFireExtReplaced.SetAttribute("Id", "-1")
                Else
                    WasFireExtReplaced.SetAttribute("Id", IIf(rdr("WasFireExtReplaced"), 1, 0))
                End If

                FireExtLocation.InnerText = rdr("FireExtLocation")
                If (rdr("WasFirePreventable") IsNot DBNull.Value) Then
                    ' Written as returned, without the Convert.ToBoolean step used for the other
                    ' Was* flags.
                    WasFirePreventable.InnerText = rdr("WasFirePreventable")
                End If
                HowWasFirePreventable.InnerText = rdr("HowWasFirePreventable")
            End If
            ' Only the first row is read; any further rows are ignored.
            rdr.Close()
        Finally
            ' Covers the exception path, where the Close above was never reached.
            If (Not rdr Is Nothing) Then
                If (rdr.IsClosed = False) Then
                    rdr.Close()
                End If
            End If
            ' After the Finally the shared connection is always closed, whatever the outcome.
            If (_sqlConn.State = ConnectionState.Open) Then
                _sqlConn.Close()
            End If
        End Try

        ' Create XML data for Inset Fire info section with data from the database
        ' ------------------------------------------------------------------------
        TimeFireDeptArrived.AppendChild(deDate)
        TimeFireDeptArrived.AppendChild(deTime)
        xmlFireInfo.AppendChild(TimeFireDeptArrived)

        TimeFireControlled.AppendChild(tcDate)
        TimeFireControlled.AppendChild(tcTime)
        xmlFireInfo.AppendChild(TimeFireControlled)

        ' The order of these appends sets the order of the children in the section.
        xmlFireInfo.AppendChild(StructureType)
        xmlFireInfo.AppendChild(IgnitionLocation)
        xmlFireInfo.AppendChild(IgnitionSource)
        xmlFireInfo.AppendChild(EstDamageAmount)
        xmlFireInfo.AppendChild(DamagedPropertyDesc)
        xmlFireInfo.AppendChild(PersonStartedFire)
        xmlFireInfo.AppendChild(IsArsonSuspected)
        xmlFireInfo.AppendChild(AlarmNature)
        xmlFireInfo.AppendChild(AlarmMethod)
        xmlFireInfo.AppendChild(PersonReported)
        xmlFireInfo.AppendChild(AlarmPoint)
        xmlFireInfo.AppendChild(AllClear)
        xmlFireInfo.AppendChild(WasFireDeptNotified)
        xmlFireInfo.AppendChild(WasSecurityDeptNotified)
        xmlFireInfo.AppendChild(WasMaintenanceNotified)
        xmlFireInfo.AppendChild(WasAnyoneInjured)
        xmlFireInfo.AppendChild(DamagedItems)
        xmlFireInfo.AppendChild(ItemRepairRequestNeeded)

        ' SubmitDate always gets its Date and Time children, empty when ItemRepairSubmitDate was
        ' null.
        ItemRepairSubmiteDate.AppendChild(srDate)
        ItemRepairSubmiteDate.AppendChild(srTime)
        xmlFireInfo.AppendChild(ItemRepairSubmiteDate)

        xmlFireInfo.AppendChild(SmokeSource)
        xmlFireInfo.AppendChild(WasFireOutOnArrival)
        xmlFireInfo.AppendChild(FireExtinguishedBy)
        xmlFireInfo.AppendChild(WasFireExtUsed)
        xmlFireInfo.AppendChild(FireExtType)
        xmlFireInfo.AppendChild(WasFireExtCorrectType)
        xmlFireInfo.AppendChild(FireExtLocation)
        xmlFireInfo.AppendChild(WasFireExtReplaced)
        xmlFireInfo.AppendChild(WasFirePreventable)
        xmlFireInfo.AppendChild(HowWasFirePreventable)

    End Sub

    ''' <summary>
    ''' Fills xmlInjuryInfo from the first row of InjuryInfoReportGet, then adds the injured persons
    ''' list. Without a row the scalar children are appended empty.
    ''' </summary>
    Private Sub LoadInjuryInfoXml(ByVal xmlDoc As XmlDocument, ByVal xmlInjuryInfo As XmlElement)

        Dim rdr As SqlDataReader
        Dim cmd As SqlCommand = New SqlCommand

        With cmd
            .CommandText = "dbo.[InjuryInfoReportGet]"
            .CommandType = CommandType.StoredProcedure
            .Connection = _sqlConn
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        End With

        'Load Parameters
        cmd.Parameters(0).Value = Me.Session("userguid")
        ' Parsed before the Try, so a bad reportid throws while the connection is still closed.
        cmd.Parameters(1).Value = New Guid(Me.ViewState("reportid").ToString())

        Dim InjuredPersons As XmlElement = xmlDoc.CreateElement("InjuredPersons")
        Dim FirstAidOfficer As XmlElement = xmlDoc.CreateElement("FirstAidOfficer")
        Dim SceneOfficer As XmlElement = xmlDoc.CreateElement("SceneOfficer")
        Dim SceneNotExaminedExplain As XmlElement = xmlDoc.CreateElement("SceneNotExaminedExplain")
        Dim LocationOfInjury As XmlElement = xmlDoc.CreateElement("LocationOfInjury")
        Dim WasOffenderInvolved As XmlElement = xmlDoc.CreateElement("WasOffenderInvolved")
        Dim Offender As XmlElement = xmlDoc.CreateElement("Offender")
        Dim WasWellLit As XmlElement = xmlDoc.CreateElement("WasWellLit")
        Dim WellLitExplanation As XmlElement = xmlDoc.CreateElement("WellLitExplanation")
        Dim FirstAidGiven As XmlElement = xmlDoc.CreateElement("FirstAidGiven")
        Dim ContributingFactors As XmlElement = xmlDoc.CreateElement("ContributingFactors")
        Dim SurfaceType As XmlElement = xmlDoc.CreateElement("SurfaceType")
        Dim SurfaceDamage As XmlElement = xmlDoc.CreateElement("SurfaceDamage")
        Dim SurfaceCondition As XmlElement = xmlDoc.CreateElement("SurfaceCondition")
        Dim ForeignMaterial As XmlElement = xmlDoc.CreateElement("ForeignMaterial")
        Dim Lighting As XmlElement = xmlDoc.CreateElement("Lighting")
        Dim Weather As XmlElement = xmlDoc.CreateElement("Weather")
        Dim Temperature As XmlElement = xmlDoc.CreateElement("Temperature")

        Try
            _sqlConn.Open()
            rdr = cmd.ExecuteReader()

            'Get Reader into Controls
            If (rdr.Read() = True) Then

                SurfaceType.SetAttribute("Id", rdr("fk_SurfaceType"))
                ForeignMaterial.InnerText = rdr("ForeignMaterial")
                Lighting.SetAttribute("Id", rdr("fk_Lighting"))
                Weather.SetAttribute("Id", rdr("fk_Weather"))
                Temperature.InnerText = rdr("Temperature")
                ContributingFactors.InnerText = rdr("ContributingFactors")
                FirstAidOfficer.SetAttribute("Id", rdr("fk_FirstAidOfficer"))
                SceneOfficer.SetAttribute("Id", rdr("fk_SceneOfficer"))
                If (rdr("WasWellLit") IsNot DBNull.Value) Then
                    WasWellLit.InnerText = Convert.ToBoolean(rdr("WasWellLit").ToString())
                End If
                ' Null gives -1, true gives 1, false gives 0.
                If (rdr("WasOffenderInvolved") Is DBNull.Value) Then
                    WasOffenderInvolved.SetAttribute("Id", "-1")
                Else
                    WasOffenderInvolved.SetAttribute("Id", IIf(rdr("WasOffenderInvolved"), 1, 0))
                End If
                Offender.SetAttribute("Id", rdr("fk_Offender"))
                SurfaceCondition.InnerText = rdr("SurfaceCondition")
                LocationOfInjury.InnerText = rdr("LocationOfInjury")
                WellLitExplanation.InnerText = rdr("WellLitExplanation")
                FirstAidGiven.InnerText = rdr("FirstAidGiven")
                SceneNotExaminedExplain.InnerText = rdr("SceneNotExaminedExplain")
                SurfaceDamage.InnerText = rdr("SurfaceDamage")

            End If
            rdr.Close()
        Finally
            If (Not rdr Is Nothing) Then
                If (rdr.IsClosed = False) Then
                    rdr.Close()
                End If
            End If
            If (_sqlConn.State = ConnectionState.Open) Then
                _sqlConn.Close()
            End If
        End Try

        ' Runs after the Finally, so the shared connection is closed again when this is called.
        LoadInjuredPersonRepeaterXml(xmlDoc, InjuredPersons)

        ' InjuredPersons is appended first, after the repeater has filled it.
        xmlInjuryInfo.AppendChild(InjuredPersons)

        xmlInjuryInfo.AppendChild(FirstAidOfficer)
        xmlInjuryInfo.AppendChild(SceneOfficer)
        xmlInjuryInfo.AppendChild(SceneNotExaminedExplain)
        xmlInjuryInfo.AppendChild(LocationOfInjury)

        xmlInjuryInfo.AppendChild(WasOffenderInvolved)
        xmlInjuryInfo.AppendChild(Offender)

        xmlInjuryInfo.AppendChild(WasWellLit)
        xmlInjuryInfo.AppendChild(WellLitExplanation)
        xmlInjuryInfo.AppendChild(FirstAidGiven)
        xmlInjuryInfo.AppendChild(ContributingFactors)
        xmlInjuryInfo.AppendChild(SurfaceType)
        xmlInjuryInfo.AppendChild(SurfaceDamage)
        xmlInjuryInfo.AppendChild(SurfaceCondition)
        xmlInjuryInfo.AppendChild(ForeignMaterial)
        xmlInjuryInfo.AppendChild(Lighting)
        xmlInjuryInfo.AppendChild(Weather)
        xmlInjuryInfo.AppendChild(Temperature)

    End Sub

    ''' <summary>
    ''' Fills xmlTheftInfo from the first row of TheftInfoReportGet, sets cbRetailTheft, and adds
    ''' the office witnesses list.
    ''' </summary>
    Private Sub LoadTheftInfoXml(ByVal xmlDoc As XmlDocument, ByVal xmlTheftInfo As XmlElement)

        Dim rdr As SqlDataReader
        Dim cmd As SqlCommand
        Dim cv As Object = Format(tbStolenItemsValue.Text, "Currency")

        cmd = New SqlCommand

        With cmd
            .CommandText = "dbo.[TheftInfoReportGet]"
            .CommandType = CommandType.StoredProcedure
            .Connection = _sqlConn
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        End With

        'Load Parameters
        cmd.Parameters(0).Value = Me.Session("userguid")
        ' As in the other loaders, a bad reportid throws here, before the connection is opened.
        cmd.Parameters(1).Value = New Guid(Me.ViewState("reportid").ToString())

        Dim IsRetailTheft As XmlElement = xmlDoc.CreateElement("IsRetailTheft")
        Dim LocationFirstObserved As XmlElement = xmlDoc.CreateElement("LocationFirstObserved")
        Dim TimeFirstObserved As XmlElement = xmlDoc.CreateElement("TimeFirstObserved")
        ' Each time field gets its own Date/Time pair. They share element names, so they are told
        ' apart only by their parent.
        Dim tfoDate As XmlElement = xmlDoc.CreateElement("Date")
        Dim tfoTime As XmlElement = xmlDoc.CreateElement("Time")
        Dim LocationOfConcealment As XmlElement = xmlDoc.CreateElement("LocationOfConcealment")
        Dim TimeOfConcealment As XmlElement = xmlDoc.CreateElement("TimeOfConcealment")
        Dim tcDate As XmlElement = xmlDoc.CreateElement("Date")
        Dim tcTime As XmlElement = xmlDoc.CreateElement("Time")
        Dim LocationOfApprehension As XmlElement = xmlDoc.CreateElement("LocationOfApprehension")
        Dim TimeOfApprehension As XmlElement = xmlDoc.CreateElement("TimeOfApprehension")
        Dim toaDate As XmlElement = xmlDoc.CreateElement("Date")
        Dim toaTime As XmlElement = xmlDoc.CreateElement("Time")
        Dim ApprehendedBy As XmlElement = xmlDoc.CreateElement("ApprehendedBy")
        Dim MoneyOnPerson As XmlElement = xmlDoc.CreateElement("MoneyOnPerson")
        Dim TimeSubjectEnteredOffice As XmlElement = xmlDoc.CreateElement("TimeSubjectEnteredOffice")
        Dim TimeSubjectLeftOffice As XmlElement = xmlDoc.CreateElement("TimeSubjectLeftOffice")
        Dim StolenItemDescription As XmlElement = xmlDoc.CreateElement("StolenItemDescription")
        Dim StolenItemValue As XmlElement = xmlDoc.CreateElement("StolenItemValue")
        Dim Subject As XmlElement = xmlDoc.CreateElement("Subject")
        Dim PoliceCaseNumber As XmlElement = xmlDoc.CreateElement("PoliceCaseNumber")
        Dim OfficeWitnesses As XmlElement = xmlDoc.CreateElement("OfficeWitnesses")

        Try
            _sqlConn.Open()
            rdr = cmd.ExecuteReader()

            'Get Reader into Controls
            If (rdr.Read() = True) Then

                ApprehendedBy.SetAttribute("Id", rdr("fk_ApprehendedBy"))

                If rdr("TimeSubjectEnteredOffice") IsNot DBNull.Value Then
                    ' Only the time of day is kept for the office entry and exit times; the date
                    ' part is dropped.
                    TimeSubjectEnteredOffice.InnerText = DateTime.Parse(rdr("TimeSubjectEnteredOffice")).TimeOfDay().ToString()
                End If

                If rdr("TimeSubjectLeftOffice") IsNot DBNull.Value Then
                    TimeSubjectLeftOffice.InnerText = DateTime.Parse(rdr("TimeSubjectLeftOffice")).TimeOfDay().ToString()
                End If

                Dim kk = rdr("MoneyOnPerson")
                If rdr("MoneyOnPerson") IsNot DBNull.Value Then
                    ' Formatted with the server culture's currency format; a null leaves the
                    ' element empty.
                    MoneyOnPerson.InnerText = Format(kk, "Currency")
                Else
                    MoneyOnPerson.InnerText = ""
                End If

                Subject.SetAttribute("Id", rdr("fk_Subject"))
                PoliceCaseNumber.InnerText = rdr("PoliceCaseNumber")
                StolenItemDescription.InnerText = rdr("StolenItemDescription")
                Dim kk3 = rdr("StolenItemValue")

                If rdr("StolenItemValue") IsNot DBNull.Value Then
                    ' Taken from the database column, formatted the same way as MoneyOnPerson.
                    StolenItemValue.InnerText = Format(kk3, "Currency")
                Else
                    StolenItemValue.InnerText = ""
                End If

                LocationOfConcealment.InnerText = rdr("LocationOfConcealment")

                ' ------------------------------------------------------
                ' Checking and adding time of consealment date to xmldoc
                If rdr("TimeOfConcealment") IsNot DBNull.Value Then
                    tcDate.InnerText = DateTime.Parse(rdr("TimeOfConcealment")).ToShortDateString()
                    tcTime.InnerText = DateTime.Parse(rdr("TimeOfConcealment")).TimeOfDay().ToString()
                End If

                ' -------------------------------------------------
                ' Checking and adding time of aprehension to xmldoc
                If rdr("TimeOfApprehension") IsNot DBNull.Value Then
                    toaDate.InnerText = DateTime.Parse(rdr("TimeOfApprehension")).ToShortDateString()
                    toaTime.InnerText = DateTime.Parse(rdr("TimeOfApprehension")).TimeOfDay().ToString()
                End If

                ' ------------------------------------------------------
                ' Checking and adding time First Observed date to xmldoc
                If rdr("TimeFirstObserved") IsNot DBNull.Value Then
                    tfoDate.InnerText = DateTime.Parse(rdr("TimeFirstObserved")).ToShortDateString()
                    tfoTime.InnerText = DateTime.Parse(rdr("TimeFirstObserved")).TimeOfDay().ToString()
                End If
                LocationOfApprehension.InnerText = rdr("LocationOfApprehension")
                LocationFirstObserved.InnerText = rdr("LocationFirstObserved")
                ' A null leaves the checkbox as it was; a value overwrites what the user sees on
                ' the page.
                If (rdr("IsRetailTheft") IsNot DBNull.Value) Then
                    cbRetailTheft.Checked = Convert.ToBoolean(rdr("IsRetailTheft").ToString())
                End If
            End If
            ' The reader is closed before the Finally; the Finally only closes it when an
            ' exception skipped this line.
            rdr.Close()
        Finally
            If (Not rdr Is Nothing) Then
                If (rdr.IsClosed = False) Then
                    rdr.Close()
                End If
            End If
            If (_sqlConn.State = ConnectionState.Open) Then
                _sqlConn.Close()
            End If
        End Try

        ' Runs after the shared connection has been closed by the Finally above.
        LoadOfficeWitnessRepeaterXml(xmlDoc, OfficeWitnesses)

        ' IsRetailTheft gets no content in this method; only the checkbox takes the column value.
        xmlTheftInfo.AppendChild(IsRetailTheft)
        xmlTheftInfo.AppendChild(LocationFirstObserved)

        TimeFirstObserved.AppendChild(tfoDate)
        TimeFirstObserved.AppendChild(tfoTime)
        xmlTheftInfo.AppendChild(TimeFirstObserved)

        xmlTheftInfo.AppendChild(LocationOfConcealment)

        TimeOfConcealment.AppendChild(tcDate)
        TimeOfConcealment.AppendChild(tcTime)
        xmlTheftInfo.AppendChild(TimeOfConcealment)

        xmlTheftInfo.AppendChild(LocationOfApprehension)

        TimeOfApprehension.AppendChild(toaDate)
        TimeOfApprehension.AppendChild(toaTime)
        xmlTheftInfo.AppendChild(TimeOfApprehension)

        xmlTheftInfo.AppendChild(ApprehendedBy)
        xmlTheftInfo.AppendChild(MoneyOnPerson)
        xmlTheftInfo.AppendChild(TimeSubjectEnteredOffice)
        xmlTheftInfo.AppendChild(TimeSubjectLeftOffice)
        xmlTheftInfo.AppendChild(StolenItemDescription)
        xmlTheftInfo.AppendChild(StolenItemValue)
        xmlTheftInfo.AppendChild(Subject)
        xmlTheftInfo.AppendChild(PoliceCaseNumber)
        xmlTheftInfo.AppendChild(OfficeWitnesses)

    End Sub

    ''' <summary>
    ''' Appends one Incident element per row of ReportIncidentList. An empty result appends nothing
    ''' and leaves xmlReportIncidents unchanged.
    ''' </summary>
    Private Sub LoadIncidentRepeaterXml(ByVal xmlDoc As XmlDocument, ByVal xmlReportIncidents As XmlElement)

        Dim rdr As SqlDataReader
        Dim cmd As SqlCommand = New SqlCommand

        With cmd
            .CommandText = "dbo.[ReportIncidentList]"
            .CommandType = CommandType.StoredProcedure
            .Connection = _sqlConn
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        End With

        ' Looked up by name here, where the other loaders use the parameter index.
        cmd.Parameters("@fk_Report").Value = New Guid(Me.ViewState("reportid").ToString())

        Dim IncidentPar As XmlElement


        Try
            _sqlConn.Open()

            ' CloseConnection makes closing the reader also close _sqlConn, so the state check in
            ' the Finally normally finds it already closed.
            rdr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            Dim IncidentData As XmlElement
            Dim IncidentDataAtt As XmlElement
            'Get Reader into Controls

            While rdr.Read()
                ' A new element per row; reusing one element would move it instead of adding
                ' another.
                IncidentPar = xmlDoc.CreateElement("Incident")
                IncidentPar.SetAttribute("Id", rdr("fk_IncidentType"))
                ' Every incident loaded here is marked as already stored and not deleted.
                IncidentPar.SetAttribute("IsUpdatedDB", "True")
                IncidentPar.SetAttribute("IsDeleted", "False")

                IncidentData = xmlDoc.CreateElement("FullString")
                IncidentDataAtt = xmlDoc.CreateElement("IsAttempted")
                IncidentData.InnerText = rdr("fullstring")
                ' Written as returned, with no null check, so the procedure must return non-null
                ' fullstring and IsAttempted.
                IncidentDataAtt.InnerText = rdr("IsAttempted")

                IncidentPar.AppendChild(IncidentData)
                IncidentPar.AppendChild(IncidentDataAtt)
                xmlReportIncidents.AppendChild(IncidentPar)
            End While
            rdr.Close()

        Finally
            ' rdr is Nothing if Open or ExecuteReader threw, so the Close is guarded.
            If (Not rdr Is Nothing) Then
                If (rdr.IsClosed = False) Then
                    rdr.Close()
                End If
            End If
            If (_sqlConn.State = ConnectionState.Open) Then
                _sqlConn.Close()
            End If
        End Try

    End Sub

#End Region


End Class
