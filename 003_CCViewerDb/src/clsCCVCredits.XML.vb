Partial Public Class clsCCVCredits

    ''' <summary>
    ''' Writes the list. Base: DVD Profiler layout, &lt;Actors&gt;&lt;Actor .../&gt; or
    ''' &lt;Credits&gt;&lt;Credit .../&gt; with &lt;Divider Caption Type/&gt; lines. Extended: every
    ''' field, &lt;Cast&gt;&lt;CastMember&gt; or &lt;Crew&gt;&lt;CrewMember&gt;. With UseCommonName
    ''' the alias-resolved name is written instead of the stored one.
    ''' </summary>
    Public Sub WriteXML(ByVal w As XmlTextWriter, ByVal Type As clsCCVDB.CCVExportType, ByVal UseCommonName As Boolean)
        ' Holds the name written for each Extended line, reused across the loop.
        Dim strName As String
        ' Extended writes every field as child elements and returns before the base layout below
        ' is reached.
        If Type = clsCCVDB.CCVExportType.Extended Then
            w.WriteStartElement(If(IsCast, "Cast", "Crew"))
            For Each oCredit As clsCCVCredit In Me
                strName = oCredit.FullName
                ' Divider lines keep their FullName, because it holds the caption and not a
                ' person's name.
                If UseCommonName AndAlso Not oCredit.Role.StartsWith("[Div") Then strName = oCredit.CommonName
                w.WriteStartElement(If(IsCast, "CastMember", "CrewMember"))
                w.WriteElementString("FullName", strName)
                w.WriteElementString("Role", oCredit.Role)
                w.WriteElementString("DubbingArtist", oCredit.DubbingArtist)
                ' An unknown birth year is stored as 0 and is written as "0".
                w.WriteElementString("BirthYear", oCredit.BirthYear.ToString)
                w.WriteElementString("IsVoice", clsCCVProfile.XmlBool(oCredit.IsVoice))
                w.WriteElementString("IsUncredited", clsCCVProfile.XmlBool(oCredit.IsUncredited))
                w.WriteElementString("IsCreditOnly", clsCCVProfile.XmlBool(oCredit.IsCreditOnly))
                w.WriteElementString("IsPuppeteer", clsCCVProfile.XmlBool(oCredit.IsPuppeteer))
                w.WriteElementString("IsRegular", clsCCVProfile.XmlBool(oCredit.IsRegular))
                w.WriteEndElement()
            Next
            w.WriteEndElement()
            Exit Sub
        End If

        ' The crew type map is fetched only for crew lists. For cast it stays Nothing, which works
        ' because the IsCast branch below is tested before dicTypes is read.
        Dim dicTypes As Dictionary(Of String, String) = Nothing
        If Not IsCast Then dicTypes = CurrentDB.GetDPCrewTypes()
        w.WriteStartElement(If(IsCast, "Actors", "Credits"))
        For Each oCredit As clsCCVCredit In Me
            ' Divider roles map to the Type attribute. Any other "[Div" role, "[DivEnd]" included,
            ' is written as EndDiv.
            If oCredit.Role.StartsWith("[Div") Then
                w.WriteStartElement("Divider")
                w.WriteAttributeString("Caption", oCredit.FullName)
                Select Case oCredit.Role
                    Case "[DivEpisode]" : w.WriteAttributeString("Type", "Episode")
                    Case "[DivGroup]" : w.WriteAttributeString("Type", "Group")
                    Case Else : w.WriteAttributeString("Type", "EndDiv")
                End Select
                w.WriteEndElement()
                Continue For
            End If
            ' A temporary credit is built only to split the chosen name into parts. For example,
            ' "Mary Ann Evans" gives the attributes Mary, Ann and Evans.
            Dim oName As New clsCCVCredit(If(UseCommonName, oCredit.CommonName, oCredit.FullName))
            w.WriteStartElement(If(IsCast, "Actor", "Credit"))
            w.WriteAttributeString("FirstName", oName.FirstName)
            w.WriteAttributeString("MiddleName", oName.MiddleName)
            w.WriteAttributeString("LastName", oName.LastName)
            w.WriteAttributeString("BirthYear", oCredit.BirthYear.ToString)
            ' Cast lines write their flags, and CreditedAs is always written empty.
            If IsCast Then
                w.WriteAttributeString("Role", oCredit.Role)
                w.WriteAttributeString("CreditedAs", "")
                w.WriteAttributeString("Voice", clsCCVProfile.XmlBool(oCredit.IsVoice))
                w.WriteAttributeString("Uncredited", clsCCVProfile.XmlBool(oCredit.IsUncredited))
                w.WriteAttributeString("Puppeteer", clsCCVProfile.XmlBool(oCredit.IsPuppeteer))
            ElseIf dicTypes.ContainsKey(oCredit.Role) Then
                w.WriteAttributeString("CreditType", dicTypes(oCredit.Role))
                w.WriteAttributeString("CreditSubtype", oCredit.Role)
                w.WriteAttributeString("CreditedAs", "")
            Else
                w.WriteAttributeString("CreditType", "Other")
                w.WriteAttributeString("CreditSubtype", "Custom")
                w.WriteAttributeString("CustomRole", oCredit.Role)
                w.WriteAttributeString("CreditedAs", "")
            End If
            w.WriteEndElement()
        Next
        ' Closes the Actors or Credits element opened before the loop.
        w.WriteEndElement()
    End Sub

End Class
