Imports AllDataObjects
Imports SmsGateways
Imports Xunit

' SMS through both gateways, each pointed at its stand-in server on this machine.
<Collection("Database")>
Public Class SmsTests

    ''' <summary>
    ''' Points the shared Clickatell URL at this stub and saves the stub's credentials and the
    ''' concatenation level into the stored config before asking the factory for a gateway.
    ''' RefreshConfig comes last so that the gateway reads the config just saved. Because ApiUrl is
    ''' shared, each call re-aims every Clickatell gateway at the stub passed in.
    ''' </summary>
    Private Shared Function Clickatell(ByVal stub As SmsHttpGateway, Optional ByVal concat As SMSConfigClickatell.SMSMsgConcatLevel = SMSConfigClickatell.SMSMsgConcatLevel.Low) As SMSGatewayClickatell
        SMSGatewayClickatell.ApiUrl = stub.ApiUrl
        Dim cfg As SMSConfigClickatell = SMSDBLayer.GetConfig()
        cfg.API = stub.ApiID
        cfg.Username = stub.User
        cfg.Pwd = stub.Password
        cfg.MsgConcatLevel = concat
        SMSDBLayer.SaveConfig(cfg)
        Dim gw As SMSGatewayClickatell = SMSGatewayFactory.GetGateway(SMSGatewayFactory.Gateway.Clickatell)
        gw.RefreshConfig("")
        Return gw
    End Function

    Private Shared Function NewSms(ByVal phone As String, ByVal text As String) As SMS
        ' Every message these tests build carries staff code SMS1; a test sets any other field,
        ' such as a patient, itself.
        Return New SMS With {.Phone = phone, .Msg = text, .StaffCode = "SMS1"}
    End Function

    <Fact>
    Public Sub SendsOneAndTheUnsentAndReadsTheCreditBack()
        Using stub As New SmsHttpGateway("3001", "user-one", "pw-one", 10D)
            Dim gw = Clickatell(stub)
            Dim err As String = ""
            Dim one = NewSms("0412 345 678", "Your appointment is tomorrow at 9:00")
            ' A random patient ID from 800000 up keeps this run's correspondence apart from other
            ' rows, so the lookup further down can use Single.
            one.PatID = 800000 + New Random().Next(100000)
            ' Sent by the logged-in staff member, who files it in the patient's correspondence.
            Dim before As StaffDetails = modDeclare.CurrStaff
            ' The previous staff member is put back right after the send, so later code sees the
            ' staff member it had before.
            modDeclare.CurrStaff = New StaffDetails(7)
            Assert.True(gw.SendSMS(one, err))
            modDeclare.CurrStaff = before
            Dim saved = SMSDBLayer.GetByID(one.ID)
            Assert.True(saved.IsSent)
            ' The number reaches the stub with the space dropped and the leading 0 replaced by 61,
            ' so "0412 345 678" arrives as "61412345678". The stub keys its messages by the ID the
            ' gateway stored on the SMS.
            Assert.Equal("61412345678", stub.Messages(saved.GatewayMsgID).To)
            Dim filed = CorrespondenceDBLayer.getByPatientID(one.PatID, Nothing, False, False).Cast(Of Correspondence)().Single()
            Assert.Equal("SMS", filed.CorrespondenceType)

            ' What other tests left unsent (a landline among them) is taken out of the outbox first.
            gw.Delete(gw.GetOutbox(), err)
            ' SaveSMS only stores the message. It must show in the outbox until SendUnsent sends
            ' it, and must be gone from the outbox afterwards.
            Dim queued = NewSms("0498765432", "Please call the practice")
            gw.SaveSMS(queued)
            Assert.Contains(gw.GetOutbox().Cast(Of SMS)(), Function(s) s.ID = queued.ID)
            Assert.True(gw.SendUnsent(err))
            Assert.True(SMSDBLayer.GetByID(queued.ID).IsSent)
            Assert.DoesNotContain(gw.GetOutbox().Cast(Of SMS)(), Function(s) s.ID = queued.ID)

            Assert.True(gw.GetCredit(err))
            ' A single short message costs 0.8 at the stub, as the charges test shows. Two sends
            ' from 10 therefore leave at most 8.4.
            Assert.True(stub.Balance <= 8.4D)
            ' GetCredit writes the balance read from the stub into the saved config.
            Assert.Equal(stub.Balance, SMSDBLayer.GetConfig().Credit)
        End Using
    End Sub

    <Fact>
    Public Sub AGroupGoesOutInOneCallAndEachNumberKeepsItsOwnOutcome()
        Using stub As New SmsHttpGateway("3002", "user-grp", "pw-grp", 10D)
            Dim gw = Clickatell(stub)
            Dim col As New SMSs
            For Each phone In {"0411111111", "+61422222222", "0733334444"}
                col.Add(NewSms(phone, "The clinic is closed on Monday"))
            Next
            ' The stub records two messages for three numbers. The two mobiles are sent, and the
            ' 07 landline is kept unsent with its own error code, so one bad number does not stop
            ' the rest of the group.
            gw.SendGroupSMS(col, "")
            Assert.Equal(2, stub.Messages.Count)
            Assert.True(SMSDBLayer.GetByID(col(0).ID).IsSent)
            Assert.True(SMSDBLayer.GetByID(col(1).ID).IsSent)
            Dim landline = SMSDBLayer.GetByID(col(2).ID)
            Assert.False(landline.IsSent)
            Assert.Equal("105", landline.ErrorCode)
        End Using
    End Sub

    <Fact>
    Public Sub ChargesStatusAndVoucherTopUpComeFromTheGateway()
        Using stub As New SmsHttpGateway("3003", "user-pay", "pw-pay", 5D)
            Dim gw = Clickatell(stub)
            Dim err As String = ""
            Dim sms = NewSms("0413131313", "Your results are in")
            gw.SendSMS(sms, err)
            ' Charges are asked for messages sent three or more days ago.
            sms.SentDT = Now.AddDays(-4)
            gw.SaveSMS(sms)
            Assert.True(gw.GetStatusAll(err))
            Dim charged = SMSDBLayer.GetByID(sms.ID)
            ' 0.8 is what the stub charged. It matches the drop from 5 to the 4.2 that the voucher
            ' records as old credit below.
            Assert.Equal(0.8D, charged.CreditCharged)
            Assert.Equal("003", charged.StatusCode)

            stub.Vouchers.Add("VOUCHER-50", 50D)
            Dim py As New SMSPayment With {.Smpvoucherno = "VOUCHER-50", .Smpamt = 40D, .Smppaiddt = Today}
            ' The credit added is the voucher's 50 held at the stub, not the 40 put in Smpamt: 4.2
            ' + 50 = 54.2, stored both on the payment and in the config.
            Assert.True(gw.VoucherApply(py, err))
            Dim stored = SMSPaymentDBLayer.GetAll().Cast(Of SMSPayment)().Single(Function(p) p.Smpid = py.Smpid)
            Assert.Equal(4.2D, stored.Smpoldcredit)
            Assert.Equal(54.2D, stored.Smpnewcredit)
            Assert.Equal(54.2D, SMSDBLayer.GetConfig().Credit)
            ' A stored payment can be loaded, edited and saved again through SMSPaymentDBLayer,
            ' and the new amount comes back on the next read.
            stored.Smpamt = 45D
            Dim edited As New SMSPayments
            edited.Add(stored)
            SMSPaymentDBLayer.Save(edited)
            Assert.Equal(45D, SMSPaymentDBLayer.GetAll().Cast(Of SMSPayment)().Single(Function(p) p.Smpid = py.Smpid).Smpamt)

            ' A voucher is good once only.
            Dim again As New SMSPayment With {.Smpvoucherno = "VOUCHER-50", .Smppaiddt = Today}
            ' The stub refuses a voucher already used; its error text reaches err, and the payment
            ' is never stored because IsNew stays true.
            Assert.False(gw.VoucherApply(again, err))
            Assert.Equal("Invalid or missing parameters", err)
            Assert.True(again.IsNew)
        End Using
    End Sub

    <Fact>
    Public Sub LengthConfigAndLoginDecideWhatIsSent()
        Using stub As New SmsHttpGateway("3004", "user-len", "pw-len", 10D)
            Dim err As String = ""
            ' At Low concatenation, a 200-character message is refused before anything is stored
            ' or sent.
            Dim gw = Clickatell(stub, SMSConfigClickatell.SMSMsgConcatLevel.Low)
            Dim longSms = NewSms("0414141414", New String("x"c, 200))
            Assert.False(gw.SendSMS(longSms, err))
            Assert.True(longSms.IsNew)
            Assert.Empty(stub.Messages)

            gw = Clickatell(stub, SMSConfigClickatell.SMSMsgConcatLevel.Medium)
            Assert.Equal(SMSConfigClickatell.SMSMsgConcatLevel.Medium, CType(SMSDBLayer.GetConfig(), SMSConfigClickatell).MsgConcatLevel)
            ' At Medium, the same message goes out and costs 1.6, twice the 0.8 of a short one, so
            ' 10 drops to 8.4.
            Assert.True(gw.SendSMS(longSms, err))
            Assert.Equal(8.4D, stub.Balance)
            ' searchSMS with True lists the day's sent messages.
            Assert.Contains(SMSDBLayer.searchSMS(True, Today, Today).Cast(Of SMS)(), Function(s) s.ID = longSms.ID)

            ' A copy of a two-way config still sends from the practice's number.
            Dim twoWay As SMSConfigClickatell = SMSDBLayer.GetConfig()
            twoWay.CLI = "61400111222"
            twoWay.Is2Way = True
            ' Only the gateway's in-memory config is replaced, with a clone of a config that was
            ' changed but never saved. The stored config keeps no CLI.
            gw.MyConfig = CType(twoWay.Clone(), SMSConfig)
            Dim twoWaySms = NewSms("0416161616", "Reply YES to confirm")
            Assert.True(gw.SendSMS(twoWaySms, err))
            Assert.Equal("61400111222", stub.Messages(twoWaySms.GatewayMsgID).From)

            ' A wrong password opens no session: the message is kept, unsent, with the reason.
            Dim cfg As SMSConfigClickatell = SMSDBLayer.GetConfig()
            cfg.Pwd = "wrong"
            SMSDBLayer.SaveConfig(cfg)
            ' RefreshConfig reloads the saved config, which drops the two-way clone and picks up
            ' the wrong password.
            gw.RefreshConfig(err)
            Dim refused = NewSms("0415151515", "Hello")
            Assert.False(gw.SendSMS(refused, err))
            Assert.StartsWith("Session could not be established.", err)
            ' SendSMS still stores the refused message. It appears among the day's unsent
            ' messages, while the long message, sent earlier, does not.
            Assert.False(SMSDBLayer.GetByID(refused.ID).IsSent)
            Dim unsent = SMSDBLayer.searchSMS(False, Today, Today).Cast(Of SMS)()
            Assert.Contains(unsent, Function(s) s.ID = refused.ID)
            Assert.DoesNotContain(unsent, Function(s) s.ID = longSms.ID)
        End Using
    End Sub

    <Fact>
    Public Sub TheSoapGatewaySendsCountsCreditAndFetchesReplies()
        Using stub As New SmsSoapGateway("admin", "admin-pw")
            ' The account starts with 3 credits, so one message sent should leave 2.
            stub.AddAccount("practice", "secret", 3)
            ' The service URL is set before the factory builds the gateway.
            SMSGatewayBondW.ServiceUrl = stub.ServiceUrl
            Dim cfg As SMSConfigClickatell = SMSDBLayer.GetConfig()
            cfg.Username = "practice"
            cfg.Pwd = "secret"
            cfg.API = "CLINIC"
            SMSDBLayer.SaveConfig(cfg)
            ' Gateway.BelleRen yields the BondW gateway. It reads the same stored config, and the
            ' API field becomes its campaign ID.
            Dim gw As SMSGatewayBondW = SMSGatewayFactory.GetGateway(SMSGatewayFactory.Gateway.BelleRen)
            gw.RefreshConfig("")
            Assert.Equal("CLINIC", gw.Config.CampaignID)

            Dim err As String = ""
            Dim sms As New SMS With {.Phone = "0412000111", .Msg = "Flu clinic on Saturday"}
            Assert.True(gw.SendSMS(sms, err))
            Assert.True(SMSDBLayer.GetByID(sms.ID).IsSent)
            ' Here the number goes out in +61 form, unlike the Clickatell gateway's 61 form.
            Assert.Equal("+61412000111", stub.Messages.Single().To)
            Assert.Equal("CLINIC", stub.Messages.Single().Campaign)

            Assert.True(gw.RefreshConfigComplete(err))
            ' RefreshConfigComplete reads the account's credit back into the saved config: 3 - 1 =
            ' 2.
            Assert.Equal(2D, SMSDBLayer.GetConfig().Credit)

            Dim bad As New SMS With {.Phone = "0298765432", .Msg = "Hello"}
            Assert.False(gw.SendSMS(bad, err))
            ' The 02 landline is refused with this text.
            Assert.Equal("Invalid destination number", err)

            ' The stub's admin operation adds a reply as if the phone had answered the campaign.
            Dim proxy As New com.belleren.soap.SmsGatewayService With {.Url = stub.ServiceUrl}
            proxy.AdminAddSmsReply("61412000111", "CLINIC", "YES", "admin", "admin-pw")
            Assert.Equal({"YES"}, gw.GetReplies().Cast(Of SMS)().Select(Function(r) r.Msg).ToArray())
            ' A reply is handed out once; the second call finds none.
            Assert.Empty(gw.GetReplies())

            Assert.True(gw.ChangePassword("practice", "newsecret", "secret", err))
            ' Once the password has changed, the old password "secret" is no longer accepted.
            Assert.False(gw.ChangePassword("practice", "again", "secret", err))
        End Using
    End Sub

End Class
