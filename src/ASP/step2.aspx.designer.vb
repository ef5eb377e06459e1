Option Strict On
Option Explicit On


Namespace ASP

    Public Class upgrades_reencrypt7580_step2_aspx
        Inherits Global.upgrades_reencrypt7580_step2
        Implements Global.System.Web.SessionState.IRequiresSessionState

        Private Shared __initialized As Boolean

        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/upgrades/reencrypt7580/step2.aspx"
            If Not __initialized Then
                Dim dependencies As String() = New String(1) {}
                dependencies(0) = "~/upgrades/reencrypt7580/step2.aspx"
                dependencies(1) = "~/upgrades/reencrypt7580/step2.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As Global.System.Web.UI.HtmlControls.HtmlLink
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlLink = New Global.System.Web.UI.HtmlControls.HtmlLink()
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("rel", "shortcut icon")
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "image/x-icon")
            __ctrl.Href = "~/images/favicon.ico"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As Global.System.Web.UI.HtmlControls.HtmlLink
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlLink = New Global.System.Web.UI.HtmlControls.HtmlLink()
            __ctrl.Href = "~/App_Themes/stylesheet-8000.css"
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text/css")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As Global.System.Web.UI.HtmlControls.HtmlTitle
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlTitle = New Global.System.Web.UI.HtmlControls.HtmlTitle()
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllitHead() As Global.System.Web.UI.WebControls.Literal
            Dim __ctrl As Global.System.Web.UI.WebControls.Literal = New Global.System.Web.UI.WebControls.Literal()
            litHead = __ctrl
            __ctrl.ID = "litHead"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRadCodeBlock1() As Global.Telerik.Web.UI.RadCodeBlock
            Dim __ctrl As Global.Telerik.Web.UI.RadCodeBlock = New Global.Telerik.Web.UI.RadCodeBlock()
            RadCodeBlock1 = __ctrl
            __ctrl.ID = "RadCodeBlock1"
            __ctrl.SetRenderMethodDelegate(New Global.System.Web.UI.RenderMethod(AddressOf Me.__RenderRadCodeBlock1))
            Return __ctrl
        End Function

        Private Sub __RenderRadCodeBlock1(ByVal __w As Global.System.Web.UI.HtmlTextWriter, ByVal parameterContainer As Global.System.Web.UI.Control)
            __w.Write(vbCrLf & vbCrLf & "        <script type=""text/javascript"">" & vbCrLf & vbCrLf & "            var currentBuildNo = $('#")
            __w.Write(UpgradeBuildNo.ClientID)
            __w.Write("').val();" & vbCrLf & vbCrLf & "            function OnClientResponseEnd(request, eventArgs) {" & vbCrLf & "                var message = $('#")
            __w.Write(UpgradeProgress.ClientID)
            __w.Write("');" & vbCrLf & "                message.scrollTop(message.prop(""scrollHeight""));" & vbCrLf & "            }" & vbCrLf & vbCrLf & "            $(document).ready(function () {" & vbCrLf & "                var progress = $('#")
            __w.Write(UpgradeProgress.ClientID)
            __w.Write("');" & vbCrLf & "                if ($('#")
            __w.Write(UpgradeValid.ClientID)
            __w.Write("').val() == ""OK"") {" & vbCrLf & vbCrLf & "                    clearInterval(idleTimer);" & vbCrLf & vbCrLf & "                    progress.val(""Step 2 - Upgrading the Database/Project from build "" + $('#OldBuildNo').val() + "" to build "" + $('#UpgradeBuildNo').val() + ""\n"" +" & vbCrLf & "                                                                   ""****************************************************************\n\n "");" & vbCrLf & vbCrLf & "                    $('#StatusLabel').html(""Restart the AppPool for Passwordstate if you get any errors when trying to login. Status: The current build number in the web.config file is: "" + currentBuildNo);" & vbCrLf & "                    $('#loadingImage1').hide();" & vbCrLf & "                }" & vbCrLf & "            })" & vbCrLf & vbCrLf & "        </script>" & vbCrLf & "    ")
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlHead1() As Global.System.Web.UI.HtmlControls.HtmlHead
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlHead = New Global.System.Web.UI.HtmlControls.HtmlHead("head")
            Head1 = __ctrl
            __ctrl.ID = "Head1"
            Dim iconLink As Global.System.Web.UI.HtmlControls.HtmlLink = Me.__BuildControl__control2()
            Dim parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
            parser.AddParsedSubObject(iconLink)
            Dim styleLink As Global.System.Web.UI.HtmlControls.HtmlLink = Me.__BuildControl__control3()
            parser.AddParsedSubObject(styleLink)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "<script type=""text/javascript"" src=""/App_JScript/jquery-1.9.1.min.js""></script>" & vbCrLf & "<script type=""text/javascript"" src=""/App_JScript/cs_library-8000.min.js""></script>" & vbCrLf & "    "))
            Dim title As Global.System.Web.UI.HtmlControls.HtmlTitle = Me.__BuildControl__control4()
            parser.AddParsedSubObject(title)
            Dim headLiteral As Global.System.Web.UI.WebControls.Literal = Me.__BuildControllitHead()
            parser.AddParsedSubObject(headLiteral)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "    "))
            Dim codeBlock As Global.Telerik.Web.UI.RadCodeBlock = Me.__BuildControlRadCodeBlock1()
            parser.AddParsedSubObject(codeBlock)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRadScriptManager1() As Global.Telerik.Web.UI.RadScriptManager
            Dim __ctrl As Global.Telerik.Web.UI.RadScriptManager = New Global.Telerik.Web.UI.RadScriptManager()
            RadScriptManager1 = __ctrl
            __ctrl.ID = "RadScriptManager1"
            __ctrl.AsyncPostBackTimeout = 3600
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As Global.Telerik.Web.UI.AjaxUpdatedControl
            Dim __ctrl As Global.Telerik.Web.UI.AjaxUpdatedControl = New Global.Telerik.Web.UI.AjaxUpdatedControl()
            __ctrl.ControlID = "StatusLabel"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As Global.Telerik.Web.UI.AjaxUpdatedControl
            Dim __ctrl As Global.Telerik.Web.UI.AjaxUpdatedControl = New Global.Telerik.Web.UI.AjaxUpdatedControl()
            __ctrl.ControlID = "UpgradeValid"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As Global.Telerik.Web.UI.AjaxUpdatedControl
            Dim __ctrl As Global.Telerik.Web.UI.AjaxUpdatedControl = New Global.Telerik.Web.UI.AjaxUpdatedControl()
            __ctrl.ControlID = "UpgradeBuildNo"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As Global.Telerik.Web.UI.AjaxUpdatedControl
            Dim __ctrl As Global.Telerik.Web.UI.AjaxUpdatedControl = New Global.Telerik.Web.UI.AjaxUpdatedControl()
            __ctrl.ControlID = "OldBuildNo"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control7(ByVal __ctrl As Global.Telerik.Web.UI.AjaxUpdatedControlsCollection)
            Dim statusControl As Global.Telerik.Web.UI.AjaxUpdatedControl = Me.__BuildControl__control8()
            __ctrl.Add(statusControl)
            Dim validControl As Global.Telerik.Web.UI.AjaxUpdatedControl = Me.__BuildControl__control9()
            __ctrl.Add(validControl)
            Dim buildNoControl As Global.Telerik.Web.UI.AjaxUpdatedControl = Me.__BuildControl__control10()
            __ctrl.Add(buildNoControl)
            Dim oldBuildNoControl As Global.Telerik.Web.UI.AjaxUpdatedControl = Me.__BuildControl__control11()
            __ctrl.Add(oldBuildNoControl)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As Global.Telerik.Web.UI.AjaxSetting
            Dim __ctrl As Global.Telerik.Web.UI.AjaxSetting = New Global.Telerik.Web.UI.AjaxSetting()
            __ctrl.AjaxControlID = "BeginUpgradeButton"
            Me.__BuildControl__control7(__ctrl.UpdatedControls)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control14() As Global.Telerik.Web.UI.AjaxUpdatedControl
            Dim __ctrl As Global.Telerik.Web.UI.AjaxUpdatedControl = New Global.Telerik.Web.UI.AjaxUpdatedControl()
            __ctrl.ControlID = "StatusLabel"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control15() As Global.Telerik.Web.UI.AjaxUpdatedControl
            Dim __ctrl As Global.Telerik.Web.UI.AjaxUpdatedControl = New Global.Telerik.Web.UI.AjaxUpdatedControl()
            __ctrl.ControlID = "UpgradeValid"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As Global.Telerik.Web.UI.AjaxUpdatedControl
            Dim __ctrl As Global.Telerik.Web.UI.AjaxUpdatedControl = New Global.Telerik.Web.UI.AjaxUpdatedControl()
            __ctrl.ControlID = "UpgradeBuildNo"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As Global.Telerik.Web.UI.AjaxUpdatedControl
            Dim __ctrl As Global.Telerik.Web.UI.AjaxUpdatedControl = New Global.Telerik.Web.UI.AjaxUpdatedControl()
            __ctrl.ControlID = "OldBuildNo"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control13(ByVal __ctrl As Global.Telerik.Web.UI.AjaxUpdatedControlsCollection)
            Dim statusControl As Global.Telerik.Web.UI.AjaxUpdatedControl = Me.__BuildControl__control14()
            __ctrl.Add(statusControl)
            Dim validControl As Global.Telerik.Web.UI.AjaxUpdatedControl = Me.__BuildControl__control15()
            __ctrl.Add(validControl)
            Dim buildNoControl As Global.Telerik.Web.UI.AjaxUpdatedControl = Me.__BuildControl__control16()
            __ctrl.Add(buildNoControl)
            Dim oldBuildNoControl As Global.Telerik.Web.UI.AjaxUpdatedControl = Me.__BuildControl__control17()
            __ctrl.Add(oldBuildNoControl)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As Global.Telerik.Web.UI.AjaxSetting
            Dim __ctrl As Global.Telerik.Web.UI.AjaxSetting = New Global.Telerik.Web.UI.AjaxSetting()
            __ctrl.AjaxControlID = "UpgradeButton"
            Me.__BuildControl__control13(__ctrl.UpdatedControls)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control5(ByVal __ctrl As Global.Telerik.Web.UI.AjaxSettingsCollection)
            Dim beginSetting As Global.Telerik.Web.UI.AjaxSetting = Me.__BuildControl__control6()
            __ctrl.Add(beginSetting)
            Dim upgradeSetting As Global.Telerik.Web.UI.AjaxSetting = Me.__BuildControl__control12()
            __ctrl.Add(upgradeSetting)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control18(ByVal __ctrl As Global.Telerik.Web.UI.AjaxClientEvents)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRadAjaxManager1() As Global.Telerik.Web.UI.RadAjaxManager
            Dim __ctrl As Global.Telerik.Web.UI.RadAjaxManager = New Global.Telerik.Web.UI.RadAjaxManager()
            RadAjaxManager1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RadAjaxManager1"
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("AsyncPostBackTimeout", "3600")
            Me.__BuildControl__control5(__ctrl.AjaxSettings)
            Me.__BuildControl__control18(__ctrl.ClientEvents)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlPasswordstateLogo() As Global.System.Web.UI.HtmlControls.HtmlImage
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlImage = New Global.System.Web.UI.HtmlControls.HtmlImage()
            PasswordstateLogo = __ctrl
            __ctrl.ID = "PasswordstateLogo"
            __ctrl.Src = "/images/logos/passwordstate_logo.png"
            __ctrl.Alt = "Passwordstate Home Page"
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "float: left; border-style: none; margin-left: -3px; padding-right: 10px;")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlImage2() As Global.System.Web.UI.WebControls.Image
            Dim __ctrl As Global.System.Web.UI.WebControls.Image = New Global.System.Web.UI.WebControls.Image()
            Image2 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Image2"
            __ctrl.ImageUrl = "~/images/black-upgrade-16.png"
            __ctrl.ImageAlign = Global.System.Web.UI.WebControls.ImageAlign.Baseline
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCurrentBuildLabel() As Global.System.Web.UI.WebControls.Label
            Dim __ctrl As Global.System.Web.UI.WebControls.Label = New Global.System.Web.UI.WebControls.Label()
            CurrentBuildLabel = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CurrentBuildLabel"
            __ctrl.Text = ""
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlProposedBuildLabel() As Global.System.Web.UI.WebControls.Label
            Dim __ctrl As Global.System.Web.UI.WebControls.Label = New Global.System.Web.UI.WebControls.Label()
            ProposedBuildLabel = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "ProposedBuildLabel"
            __ctrl.Text = ""
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlSchemaNotificationDiv() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("div")
            SchemaNotificationDiv = __ctrl
            __ctrl.ID = "SchemaNotificationDiv"
            __ctrl.Visible = False
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "color: red;")
            Dim parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                        It appears that the new release requires a Passwordstate database upgrade ...<br /><br />" & vbCrLf & "                        This will mean Passwordstate will be offline for a few minutes while this upgrade is being performed, and users will not be able to access their passwords until the practice is complete.  Applications that make use of the Passwordstate API will also stop working.<br /><br />" & vbCrLf & "                        This upgrade <b>WILL NOT</b> automatically backup your Passwordstate database, so it is highly recommended that <a target=""_blank"" href=""backup_database.aspx"">you do this first</a> before performing this upgrade, so you can restore your passwords if needed.<br /><br />" & vbCrLf & "                    "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As Global.Telerik.Web.UI.RadTab
            Dim __ctrl As Global.Telerik.Web.UI.RadTab = New Global.Telerik.Web.UI.RadTab()
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.Text = "Step 2 - Upgrade the Database"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control19(ByVal __ctrl As Global.Telerik.Web.UI.RadTabCollection)
            Dim upgradeTab As Global.Telerik.Web.UI.RadTab = Me.__BuildControl__control20()
            __ctrl.Add(upgradeTab)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRadTabStrip1() As Global.Telerik.Web.UI.RadTabStrip
            Dim __ctrl As Global.Telerik.Web.UI.RadTabStrip = New Global.Telerik.Web.UI.RadTabStrip()
            RadTabStrip1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RadTabStrip1"
            __ctrl.Orientation = Global.Telerik.Web.UI.TabStripOrientation.HorizontalTop
            __ctrl.SelectedIndex = 0
            __ctrl.MultiPageID = "RadMultiPage1"
            __ctrl.Skin = "Metro"
            __ctrl.CausesValidation = False
            __ctrl.Width = New Global.System.Web.UI.WebControls.Unit(822.0R, Global.System.Web.UI.WebControls.UnitType.Pixel)
            Me.__BuildControl__control19(__ctrl.Tabs)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlUpgradeProgress() As Global.System.Web.UI.WebControls.TextBox
            Dim __ctrl As Global.System.Web.UI.WebControls.TextBox = New Global.System.Web.UI.WebControls.TextBox()
            UpgradeProgress = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "UpgradeProgress"
            __ctrl.Width = New Global.System.Web.UI.WebControls.Unit(755.0R, Global.System.Web.UI.WebControls.UnitType.Pixel)
            __ctrl.Height = New Global.System.Web.UI.WebControls.Unit(290.0R, Global.System.Web.UI.WebControls.UnitType.Pixel)
            __ctrl.TextMode = Global.System.Web.UI.WebControls.TextBoxMode.MultiLine
            __ctrl.Rows = 14
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "line-height: 20px;")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlUpgradePage() As Global.Telerik.Web.UI.RadPageView
            Dim __ctrl As Global.Telerik.Web.UI.RadPageView = New Global.Telerik.Web.UI.RadPageView()
            UpgradePage = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "UpgradePage"
            __ctrl.Selected = True
            __ctrl.BackColor = Global.System.Drawing.Color.White
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "z-index: 100;")
            Dim parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                <div>" & vbCrLf & "                                    "))
            Dim progressBox As Global.System.Web.UI.WebControls.TextBox = Me.__BuildControlUpgradeProgress()
            parser.AddParsedSubObject(progressBox)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                            </div>" & vbCrLf & "                            "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRadMultiPage1() As Global.Telerik.Web.UI.RadMultiPage
            Dim __ctrl As Global.Telerik.Web.UI.RadMultiPage = New Global.Telerik.Web.UI.RadMultiPage()
            RadMultiPage1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RadMultiPage1"
            __ctrl.SelectedIndex = 0
            __ctrl.Width = New Global.System.Web.UI.WebControls.Unit(820.0R, Global.System.Web.UI.WebControls.UnitType.Pixel)
            __ctrl.Height = New Global.System.Web.UI.WebControls.Unit(380.0R, Global.System.Web.UI.WebControls.UnitType.Pixel)
            __ctrl.CssClass = "multiPage"
            Dim parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "               " & vbCrLf & "                            <!-- Beginning of Perform Upgrade Tab -->" & vbCrLf & "                            "))
            Dim pageView As Global.Telerik.Web.UI.RadPageView = Me.__BuildControlUpgradePage()
            parser.AddParsedSubObject(pageView)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                            <!-- End of Perform Upgrade Tab -->" & vbCrLf & vbCrLf & "                        "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlStatusLabel() As Global.System.Web.UI.WebControls.Label
            Dim __ctrl As Global.System.Web.UI.WebControls.Label = New Global.System.Web.UI.WebControls.Label()
            StatusLabel = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "StatusLabel"
            __ctrl.Text = "Status:" & ChrW(160)
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "float: left;")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlloadingImage1() As Global.System.Web.UI.WebControls.Image
            Dim __ctrl As Global.System.Web.UI.WebControls.Image = New Global.System.Web.UI.WebControls.Image()
            loadingImage1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "loadingImage1"
            __ctrl.ImageUrl = "~/images/loading.gif"
            __ctrl.CssClass = ""
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "display: none; padding-left: 10px; padding-top: 4px;")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBeginUpgradeButton() As Global.System.Web.UI.WebControls.LinkButton
            Dim __ctrl As Global.System.Web.UI.WebControls.LinkButton = New Global.System.Web.UI.WebControls.LinkButton()
            BeginUpgradeButton = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "BeginUpgradeButton"
            __ctrl.CssClass = "stLink2"
            __ctrl.OnClientClick = "StartUpgrade(); return false;"
            Dim parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("Start Upgrade"))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlUpgradeDiv() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("div")
            UpgradeDiv = __ctrl
            __ctrl.ID = "UpgradeDiv"
            Dim parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                            " & vbCrLf & "                        "))
            Dim tabStrip As Global.Telerik.Web.UI.RadTabStrip = Me.__BuildControlRadTabStrip1()
            parser.AddParsedSubObject(tabStrip)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                         <!-- no spaces between the tabstrip and multipage, in order to remove unnecessary whitespace -->" & vbCrLf & "                        "))
            Dim multiPage As Global.Telerik.Web.UI.RadMultiPage = Me.__BuildControlRadMultiPage1()
            parser.AddParsedSubObject(multiPage)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                        <table cellpadding=""0"" cellspacing=""0"" border=""0"" style=""width: 823px; padding-top: 8px;"">" & vbCrLf & "                            <tr>" & vbCrLf & "                                 <td>" & vbCrLf & "                                    "))
            Dim statusLabelControl As Global.System.Web.UI.WebControls.Label = Me.__BuildControlStatusLabel()
            parser.AddParsedSubObject(statusLabelControl)
            Dim loadingImage As Global.System.Web.UI.WebControls.Image = Me.__BuildControlloadingImage1()
            parser.AddParsedSubObject(loadingImage)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td align=""right"">" & vbCrLf & "                                    "))
            Dim beginButton As Global.System.Web.UI.WebControls.LinkButton = Me.__BuildControlBeginUpgradeButton()
            parser.AddParsedSubObject(beginButton)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                            </tr>" & vbCrLf & "                        </table>" & vbCrLf & vbCrLf & "                    "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlUpgradeButton() As Global.System.Web.UI.WebControls.LinkButton
            Dim __ctrl As Global.System.Web.UI.WebControls.LinkButton = New Global.System.Web.UI.WebControls.LinkButton()
            UpgradeButton = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "UpgradeButton"
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "display: none;")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlUpgradeValid() As Global.System.Web.UI.WebControls.TextBox
            Dim __ctrl As Global.System.Web.UI.WebControls.TextBox = New Global.System.Web.UI.WebControls.TextBox()
            UpgradeValid = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "UpgradeValid"
            __ctrl.Text = "OK"
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "display: none;")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlUpgradeBuildNo() As Global.System.Web.UI.WebControls.TextBox
            Dim __ctrl As Global.System.Web.UI.WebControls.TextBox = New Global.System.Web.UI.WebControls.TextBox()
            UpgradeBuildNo = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "UpgradeBuildNo"
            __ctrl.Text = ""
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "display: none;")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlOldBuildNo() As Global.System.Web.UI.WebControls.TextBox
            Dim __ctrl As Global.System.Web.UI.WebControls.TextBox = New Global.System.Web.UI.WebControls.TextBox()
            OldBuildNo = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "OldBuildNo"
            __ctrl.Text = ""
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "display: none;")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlPopUpMessage() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("div")
            PopUpMessage = __ctrl
            __ctrl.ID = "PopUpMessage"
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "popupmessage")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlform1() As Global.System.Web.UI.HtmlControls.HtmlForm
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlForm = New Global.System.Web.UI.HtmlControls.HtmlForm()
            form1 = __ctrl
            __ctrl.ID = "form1"
            Dim parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "    "))
            Dim scriptManager As Global.Telerik.Web.UI.RadScriptManager = Me.__BuildControlRadScriptManager1()
            parser.AddParsedSubObject(scriptManager)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "    "))
            Dim ajaxManager As Global.Telerik.Web.UI.RadAjaxManager = Me.__BuildControlRadAjaxManager1()
            parser.AddParsedSubObject(ajaxManager)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "    <div style=""text-align:center;"">" & vbCrLf & "        <div style=""text-align:left; margin-left:auto; margin-right:auto; width:850px; margin-top:30px;"">" & vbCrLf & vbCrLf & "            "))
            Dim logo As Global.System.Web.UI.HtmlControls.HtmlImage = Me.__BuildControlPasswordstateLogo()
            parser.AddParsedSubObject(logo)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "            <div>" & vbCrLf & "                <h2 style=""width: 700px; padding-top: 5px;"">" & vbCrLf & vbTab & vbTab & "            "))
            Dim upgradeImage As Global.System.Web.UI.WebControls.Image = Me.__BuildControlImage2()
            parser.AddParsedSubObject(upgradeImage)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & "            &nbsp;&nbsp; Upgrade Passwordstate - Step 2" & vbCrLf & vbTab & "            </h2>" & vbCrLf & "            </div>" & vbCrLf & "            <div style=""padding-left:50px; padding-top: 10px;"">" & vbCrLf & vbCrLf & "                    "))
            Dim currentBuild As Global.System.Web.UI.WebControls.Label = Me.__BuildControlCurrentBuildLabel()
            parser.AddParsedSubObject(currentBuild)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                        &nbsp;&nbsp;&nbsp;" & vbCrLf & "                        New Build:&nbsp;"))
            Dim proposedBuild As Global.System.Web.UI.WebControls.Label = Me.__BuildControlProposedBuildLabel()
            parser.AddParsedSubObject(proposedBuild)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                    <br /><br />" & vbCrLf & vbCrLf & "                    "))
            Dim schemaDiv As Global.System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControlSchemaNotificationDiv()
            parser.AddParsedSubObject(schemaDiv)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "            " & vbCrLf & "                    "))
            Dim upgradeDivControl As Global.System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControlUpgradeDiv()
            parser.AddParsedSubObject(upgradeDivControl)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                    <br /><br /><br />" & vbCrLf & "                </div>" & vbCrLf & "            </div>" & vbCrLf & "        </div>" & vbCrLf & "    </div>" & vbCrLf & "    "))
            Dim upgradeButtonControl As Global.System.Web.UI.WebControls.LinkButton = Me.__BuildControlUpgradeButton()
            parser.AddParsedSubObject(upgradeButtonControl)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "    "))
            Dim validBox As Global.System.Web.UI.WebControls.TextBox = Me.__BuildControlUpgradeValid()
            parser.AddParsedSubObject(validBox)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "    "))
            Dim buildNoBox As Global.System.Web.UI.WebControls.TextBox = Me.__BuildControlUpgradeBuildNo()
            parser.AddParsedSubObject(buildNoBox)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "    "))
            Dim oldBuildNoBox As Global.System.Web.UI.WebControls.TextBox = Me.__BuildControlOldBuildNo()
            parser.AddParsedSubObject(oldBuildNoBox)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "    "))
            Dim popUp As Global.System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControlPopUpMessage()
            parser.AddParsedSubObject(popUp)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(" <!-- This is needed here, because the top.PopUpMessage() is not available from this screen  -->" & vbCrLf & "    " & vbCrLf))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As upgrades_reencrypt7580_step2_aspx)
            __ctrl.ViewStateEncryptionMode = Global.System.Web.UI.ViewStateEncryptionMode.Always
            Me.InitializeCulture()
            Dim parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            Dim head As Global.System.Web.UI.HtmlControls.HtmlHead = Me.__BuildControlHead1()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "<body class=""PageBackground"">" & vbCrLf))
            Dim form As Global.System.Web.UI.HtmlControls.HtmlForm = Me.__BuildControlform1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("            " & vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 2003530791
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As Global.System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
