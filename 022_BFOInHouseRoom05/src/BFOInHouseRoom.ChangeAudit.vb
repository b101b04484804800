' Builds an audit trail of edits to an in-house room stay. It compares a snapshot of earlier
' values, held in mvarOldValues, with the object's current fields and writes one entry through
' WriteValueChange for each field that differs. Each entry carries an action code and old and new
' text, and number and date fields also pass the raw values in extra positional arguments. Several
' mvarIsChange flags are raised so other members of the partial class can tell which groups of
' fields moved. Option Compare Text makes every string comparison here case-insensitive, so a
' change of letter case alone is never logged.
Option Compare Text

Imports BLData60
Imports System.Data.SqlClient
Imports BSHotelSercurity.BSTraceInHouse
Imports BFOGuest05

Partial Public Class BFOInHouseRoom
    Inherits BNHBaseDataClass

#Region "Save Changes to Data"

#Region "Sub Change Values"
    ''' <summary>
    ''' Walks the fields in a fixed order, and each comparison stands alone, so one call can write
    ''' many entries and an unchanged object writes none. The flags are only set to True here and
    ''' never cleared. Most string comparisons trim both sides first, so "abc " against "ABC" counts
    ''' as unchanged.
    ''' </summary>
    Private Function SetValuesChange() As Boolean
        Try
            ' Inside the With block, dotted names read the snapshot; lines that spell out
            ' mvarOldValues read that same object.
            With mvarOldValues
                If .OldConfirmed <> mvarConfirmed Then
                    WriteValueChange(TypeActionCode.ConfirmChange, .OldConfirmed, mvarConfirmed)
                    mvarIsChangeConfirm = True
                End If

                If .OldDeposite <> mvarDeposit Then
                    WriteValueChange(TypeActionCode.DepositChange, .OldDeposite.ToString, mvarDeposit.ToString)
                End If

                ' The package-code and special-code checks each have their own empty handler. An
                ' exception here, such as Trim on a Nothing string, drops only this entry and the
                ' walk goes on. The same failure elsewhere ends the whole method.
                Try
                    If mvarOldValues.OldPackageCodes.Trim <> mvarPackageCodes.Trim Then
                        WriteValueChange(TypeActionCode.PackageChange, .OldPackageCodes.Trim, mvarPackageCodes.Trim)
                    End If
                Catch ex As Exception

                End Try
                Try
                    If mvarOldValues.OldSpecialCode.Trim <> mvarSpecialsCodes.Trim Then
                        WriteValueChange(TypeActionCode.SpecialsChange, .OldSpecialCode.Trim, mvarSpecialsCodes.Trim)
                    End If

                Catch ex As Exception

                End Try
                ' Compares against the PaymentMethod member and raises mvarIsChangeMOP. A later
                ' check against mvarPaymentMethod logs under the same action code but raises no
                ' flag.
                If mvarOldValues.OldPaymentMethod.Trim <> PaymentMethod.Ten.Trim Then
                    WriteValueChange(TypeActionCode.PaymentMethodChange, .OldPaymentMethod.Trim, PaymentMethod.Ten.Trim)
                    mvarIsChangeMOP = True
                End If
                If mvarOldValues.OldGroupCode.Trim <> ResGroupCode.Trim Then
                    WriteValueChange(TypeActionCode.GroupCodeChange, .OldGroupCode.Trim, ResGroupCode.Trim)
                    mvarIsChangeGroupCode = True
                End If
                ' The agent is checked by name here and by ID further down, both under
                ' AgentChange, so one edit can yield two entries. The old name is logged untrimmed
                ' even though the comparison trims it.
                If mvarOldValues.OldAgent.Trim <> mvarGuest.Agent.Ten.Trim Then
                    WriteValueChange(TypeActionCode.AgentChange, .OldAgent, mvarGuest.Agent.Ten.Trim)
                End If
                ' A snapshot arrival equal to BNH_MIN_DATE counts as having no earlier date, so
                ' setting the first arrival logs nothing. Only the date parts are compared, so
                ' moving the time of day alone writes no entry.
                If .OldArrival.Date <> mvarArrivalDate.Date And .OldArrival.Date <> BNH_MIN_DATE Then
                    WriteValueChange(TypeActionCode.ArrivalDateChange, .OldArrival.Date.ToString, mvarArrivalDate.Date.ToString, .OldArrival, mvarArrivalDate.Date)
                    mvarIsChangesArrival = True
                End If

                ' Count-like fields use the long overload: BNH_MIN_DATE fills both date slots and
                ' zeros fill the next two, leaving the raw old and new values in the last pair.
                If .OldAudult <> mvarAudults Then
                    WriteValueChange(TypeActionCode.AudultsChange, .OldAudult.ToString, mvarAudults.ToString, BNH_MIN_DATE, BNH_MIN_DATE, 0, 0, .OldAudult, mvarAudults)
                End If
                If .OldCheckInTime <> CheckInTime Then
                    WriteValueChange(TypeActionCode.CheckInTimeChange, .OldCheckInTime, CheckInTime)
                End If
                If .OldCheckOutTime <> CheckOutTime Then
                    WriteValueChange(TypeActionCode.CheckOutTimeChange, .OldCheckOutTime, CheckOutTime)
                End If
                If .OldChildrent <> mvarChilds Then
                    WriteValueChange(TypeActionCode.ChildrentChange, .OldChildrent.ToString, mvarChilds.ToString, BNH_MIN_DATE, BNH_MIN_DATE, 0, 0, .OldChildrent, mvarChilds)
                End If
                ' Comments are compared trimmed but logged as stored, so the entry can keep
                ' leading or trailing spaces.
                If .OldComments.Trim <> mvarComments.Trim Then
                    WriteValueChange(TypeActionCode.CommentsChange, .OldComments, mvarComments)
                    mvarIsChangeComment = True
                End If
                If .OldCompany.Trim <> mvarGuest.Company.Ten.Trim Then
                    WriteValueChange(TypeActionCode.CompanyChange, .OldCompany, mvarGuest.Company.Ten)
                End If
                ' Boolean fields are logged as fixed phrases, not values. If the snapshot was True
                ' the field is now False, so the entry goes from "Set Complimentary" to "Un Set
                ' Complimentary", and the other way round otherwise. Fix rate, house use, no post,
                ' is net and print rate follow the same pattern.
                If .OldComplimentary <> mvarComp Then
                    If .OldComplimentary = True Then
                        WriteValueChange(TypeActionCode.ComplimentaryChange, "Set Complimentary", "Un Set Complimentary")
                    Else
                        WriteValueChange(TypeActionCode.ComplimentaryChange, "Un Set Complimentary", "Set Complimentary")
                    End If
                End If
                ' Follows the arrival rule: a BNH_MIN_DATE snapshot logs nothing, and only the
                ' date parts are compared and passed on.
                If .OldDeparrture.Date <> mvarDepartureDate.Date And .OldDeparrture.Date <> BNH_MIN_DATE Then
                    WriteValueChange(TypeActionCode.DepartureDateChange, .OldDeparrture.Date.ToString, mvarDepartureDate.Date.ToString, .OldDeparrture.Date, mvarDepartureDate.Date)
                    mvarIsChangedDeparture = True
                End If
                ' The discount is compared unrounded but logged rounded to two places. For
                ' example, old 10.001 and new 10.004 still write an entry, yet both sides round to
                ' 10.00.
                If .OldDis <> mvarDiscount Then
                    WriteValueChange(TypeActionCode.DiscountChange, Math.Round(.OldDis, 2).ToString, Math.Round(mvarDiscount, 2).ToString, BNH_MIN_DATE, BNH_MIN_DATE, Math.Round(.OldDis, 2), Math.Round(mvarDiscount, 2))
                End If
                If .OldFixRate <> mvarFixedRate Then
                    If .OldFixRate = True Then
                        WriteValueChange(TypeActionCode.FixRateChange, "Set Fix Rate", "Un Set Fix Rate")
                    Else
                        WriteValueChange(TypeActionCode.FixRateChange, "Un Set Fix Rate", "Set Fix Rate")
                    End If
                End If
                If .OldFlyDeparture.Trim <> mvarFlightNo.Trim Then
                    WriteValueChange(TypeActionCode.FlyChange, .OldFlyDeparture, mvarFlightNo)
                End If
                If .OldGroupMaster <> mvarGroupMaster Then
                    WriteValueChange(TypeActionCode.GroupMaster, .OldGroupMaster.ToString, mvarGroupMaster.ToString, BNH_MIN_DATE, BNH_MIN_DATE, 0, 0, .OldGroupMaster, mvarGroupMaster)
                End If
                ' Agent and company IDs are compared apart from their names, under the same codes
                ' as the name checks above.
                If .OldGuestAgentID <> mvarGuest.Agent.ID Then
                    WriteValueChange(TypeActionCode.AgentChange, .OldGuestAgentID, mvarGuest.Agent.ID)
                End If
                If .OldGuestCompanyID <> mvarGuest.Company.ID Then
                    WriteValueChange(TypeActionCode.CompanyChange, .OldGuestCompanyID, mvarGuest.Company.ID)
                End If
                If .OldGuestFisrtName.Trim <> mvarGuest.FistName.Trim Then
                    WriteValueChange(TypeActionCode.GuestFirstNameChange, .OldGuestFisrtName.Trim, mvarGuest.FistName.Trim)
                End If
                If .OldGuestID <> mvarGuest.ID Then
                    WriteValueChange(TypeActionCode.GuestIDChange, .OldGuestID.ToString, mvarGuest.ID.ToString, BNH_MIN_DATE, BNH_MIN_DATE, 0, 0, .OldGuestID, mvarGuest.ID)
                End If

                If .OldGuestLastName.Trim <> mvarGuest.GuestName.Trim Then
                    WriteValueChange(TypeActionCode.GuestLastNameChange, .OldGuestLastName.Trim, mvarGuest.GuestName.Trim)
                End If
                If .OldGuestPassport.Trim <> mvarGuest.Passport.Trim Then
                    WriteValueChange(TypeActionCode.GuestPassportChange, .OldGuestPassport.Trim, mvarGuest.Passport.Trim)
                End If
                If .OldGuestTitle.Trim <> mvarGuest.Titles.Ten.Trim Then
                    WriteValueChange(TypeActionCode.GuestTitleChange, .OldGuestTitle.Trim, mvarGuest.Titles.Ten.Trim)
                End If
                If .OldHouseUse <> mvarHouseUse Then
                    If .OldHouseUse = True Then
                        WriteValueChange(TypeActionCode.HouseUse, "Set House Use", "Un Set House Use")
                    Else
                        WriteValueChange(TypeActionCode.HouseUse, "Un Set House Use", "Set House Use")
                    End If
                End If
                ' The flag is raised before the entry is written. Among the boolean toggles, only
                ' this one raises a flag.
                If .OldNoPost <> mvarNoPost Then
                    mvarIsChangeNoPost = True
                    If .OldNoPost = True Then
                        WriteValueChange(TypeActionCode.NoPost, "Set No Post", "Un Set No Post")
                    Else
                        WriteValueChange(TypeActionCode.NoPost, "Un Set No Post", "Set No Post")
                    End If
                End If
                ' The entry text embeds both ID and name. The old name comes from the snapshot,
                ' and the new name is read from mvarCompanyAgentObj rather than from the ID.
                If .OldCompanyAgent <> mvarCompanyAgent Then
                    WriteValueChange(TypeActionCode.CompanyAgentChange, "Old Company/Agent: ID " & .OldCompanyAgent & " - Name: " & .OldCompanyAgentName, "New Company/Agent: ID " & mvarCompanyAgent & " - Name: " & mvarCompanyAgentObj.Ten)
                End If
                If .OldIsNet <> mvarIsNet Then
                    If .OldIsNet = True Then
                        WriteValueChange(TypeActionCode.SetIsNet, "Set Is Net", "Un Set Is Net")
                    Else
                        WriteValueChange(TypeActionCode.SetIsNet, "Un Set Is Net", "Set Is Net")
                    End If
                End If
                If .OldPakacges.Trim <> mvarPackage.Ten.Trim Then
                    WriteValueChange(TypeActionCode.PackageChange, .OldPakacges.Trim, mvarPackage.Ten.Trim)
                End If
                If .OldParentMe <> mvarParentMe Then
                    WriteValueChange(TypeActionCode.ParentMe, .OldParentMe.ToString, mvarParentMe.ToString, BNH_MIN_DATE, BNH_MIN_DATE, 0, 0, .OldParentMe, mvarParentMe)
                End If

                If .OldPaymentMethod.Trim <> mvarPaymentMethod.Ten.Trim Then
                    WriteValueChange(TypeActionCode.PaymentMethodChange, .OldPaymentMethod, mvarPaymentMethod.Ten.Trim)
                End If
                If .OldPrintRate <> mvarPrintRate Then
                    If .OldPrintRate = True Then
                        WriteValueChange(TypeActionCode.PrintRateChange, "Set Print Rate", "Un Set Print Rate")
                    Else
                        WriteValueChange(TypeActionCode.PrintRateChange, "Un Set Print Rate", "Set Print Rate")
                    End If
                End If
                ' The current rate is rounded to two places before comparing, while the snapshot
                ' is used as stored. For example, old 100.00 against current 100.004 gives 100.00,
                ' so no entry is written. Current 100.006 gives 100.01, so an entry is written
                ' with rounded values in both the text and the numeric slots.
                If .OldRate <> Math.Round(mvarRate, 2) Then
                    WriteValueChange(TypeActionCode.RateChange, "Old Rate: " & Math.Round(.OldRate, 2).ToString, "New Rate: " & Math.Round(mvarRate, 2).ToString, BNH_MIN_DATE, BNH_MIN_DATE, Math.Round(.OldRate, 2), Math.Round(mvarRate, 2))
                End If


                If .OldRateCode.Trim <> mvarRateCode.Ten.Trim Then
                    WriteValueChange(TypeActionCode.RateCodeChange, .OldRateCode, mvarRateCode.Ten.Trim)
                End If
                ' The base room type and the upgrade room type share RoomTypeChange, but only the
                ' base type raises mvarIsChangeRoomType.
                If .OldRoomType.Trim <> mvarRoomType.Ten.Trim Then
                    WriteValueChange(TypeActionCode.RoomTypeChange, .OldRoomType.Trim, mvarRoomType.Ten.Trim)
                    mvarIsChangeRoomType = True
                End If
                If .OldRoomTypeUgr.Trim <> mvarRoomTypeUgr.Ten.Trim Then
                    WriteValueChange(TypeActionCode.RoomTypeChange, .OldRoomTypeUgr.Trim, mvarRoomTypeUgr.Ten.Trim)
                End If
                ' Room numbers are logged with "Old Room: " and "New Room: " prefixes, so the
                ' entry reads on its own without the action code.
                If .OldSo.Trim <> mvarRoom.So.Trim Then
                    WriteValueChange(TypeActionCode.RoomChange, "Old Room: " & .OldSo.Trim, "New Room: " & mvarRoom.So.Trim)
                End If
                If .OldSpecials.Trim <> mvarSpecials.Trim Then
                    WriteValueChange(TypeActionCode.SpecialsChange, .OldSpecials.Trim, mvarSpecials.Trim)

                End If
                ' Each reservation contact and classification field that follows raises its own
                ' flag. The old e-mail is logged untrimmed while the new one is trimmed.
                If .OldResBookEmail.Trim <> mvarResBookEmail.Trim Then
                    WriteValueChange(TypeActionCode.ReservationEmailChange, .OldResBookEmail, mvarResBookEmail.Trim)
                    mvarIsChangeResBookEmail = True
                End If
                If .OldResBookBy.Trim <> mvarResBookBy.Trim Then
                    WriteValueChange(TypeActionCode.ReservationByChange, .OldResBookBy.Trim, mvarResBookBy.Trim)
                    mvarIsChangeResBookBy = True
                End If
                If .OldResBookTel.Trim <> mvarResBookTel.Trim Then
                    WriteValueChange(TypeActionCode.ReservationTelChange, .OldResBookTel.Trim, mvarResBookTel.Trim)
                    mvarIsChangeResBookTel = True
                End If

                If .OldResMarket.Trim <> mvarResMarket.Ten.Trim Then
                    WriteValueChange(TypeActionCode.ReservationMarketChange, .OldResMarket.Trim, mvarResMarket.Ten.Trim)
                    mvarIsChangeResMarket = True
                End If
                If .OldResType.Trim <> mvarResType.Ten.Trim Then
                    WriteValueChange(TypeActionCode.ReservationTypeChange, .OldResType.Trim, mvarResType.Ten.Trim)
                    mvarIsChangeResType = True
                End If
                If .OldResSource.Trim <> mvarResSource.Ten.Trim Then
                    WriteValueChange(TypeActionCode.ReservationSourceChange, .OldResSource.Trim, mvarResSource.Ten.Trim)
                    mvarIsChangeResSource = True
                End If
                If .OldResChanel.Trim <> mvarResChanel.Ten.Trim Then
                    WriteValueChange(TypeActionCode.ReservationChanelChange, .OldResChanel.Trim, mvarResChanel.Ten.Trim)
                    mvarIsChangeResChanel = True
                End If
                ' The reference rate follows the same rounding rule as the room rate and is logged
                ' under RateChangeRef.
                If .OldRateRef <> Math.Round(mvarRateRef, 2) Then
                    WriteValueChange(TypeActionCode.RateChangeRef, "Old Rate: " & Math.Round(.OldRateRef, 2).ToString, "New Rate: " & Math.Round(mvarRateRef, 2).ToString, BNH_MIN_DATE, BNH_MIN_DATE, Math.Round(.OldRateRef, 2), Math.Round(mvarRateRef, 2))
                End If
            End With

        Catch ex As Exception
            ' Any exception outside the two inner handlers lands here. The user sees the message
            ' in a box titled with Title, entries already written stay, and no later field is
            ' compared.
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region


#End Region

End Class
