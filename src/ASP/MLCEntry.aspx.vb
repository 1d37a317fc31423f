Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' Page class for ~/OP/MLCEntry.aspx. It builds the head, form, update panel and every field in
    ''' code, and takes its static markup from one shared string resource sliced by offset.
    ''' </summary>
    Public Class op_mlcentry_aspx
        Inherits Global.MLCEntry
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' Shared, so one value serves every page instance in the application domain. The
        ''' constructor checks it before loading the string resource and the dependency list, so
        ''' once a construction has completed, those two loads are not repeated for the life of the
        ''' domain.
        ''' </summary>
        Private Shared __initialized As Boolean

        ''' <summary>
        ''' Holds the handle returned by ReadStringResource. It is typed Object because this class
        ''' never looks inside it. It only passes it to SetStringResourcePointer, after which every
        ''' offset given to WriteUTF8ResourceString or CreateResourceBasedLiteralControl is read
        ''' from this one resource.
        ''' </summary>
        Private Shared __stringResource As Object

        ''' <summary>
        ''' Holds what GetWrappedFileDependencies returned for the two paths. FrameworkInitialize
        ''' hands the same object to AddWrappedFileDependencies on every request, so the list is
        ''' built once and then only reused.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            ' The MLCEntry constructor runs before anything below, so the virtual path and the
            ' shared fields are set on top of whatever that constructor has already done.
            MyBase.New()
            ' Relative links such as ../css/EMRStyle.css resolve against this path.
            Me.AppRelativeVirtualPath = "~/OP/MLCEntry.aspx"
            ' The shared resource and dependency list are built on the first construction only.
            ' Every later instance of the page reuses them.
            If Not op_mlcentry_aspx.__initialized Then
                ' The loaded resource is the single text source behind every numeric offset in
                ' this class. Those offsets start at 0 in __Render__control2 and end with the
                ' range that stops at 45734 in __BuildControlTree.
                op_mlcentry_aspx.__stringResource = Me.ReadStringResource()
                ' A VB array bound of 1 gives two elements, indices 0 and 1.
                Dim dependencies(1) As String
                ' Both entries are app-relative paths, with ~ standing for the application root:
                ' the markup file first, then the code file that holds MLCEntry.
                dependencies(0) = "~/OP/MLCEntry.aspx"
                dependencies(1) = "~/OP/MLCEntry.aspx.vb"
                ' The wrapped form is stored instead of the string array, because that is what
                ' AddWrappedFileDependencies accepts later in FrameworkInitialize.
                op_mlcentry_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                ' The flag is set last, so it is true only after both shared fields have been
                ' assigned.
                op_mlcentry_aspx.__initialized = True
            End If
        End Sub

        ''' <summary>
        ''' False means handlers such as Page_Load in MLCEntry are not bound by name. Each one needs
        ''' an explicit Handles clause or AddHandler, or it never runs.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Builds head child 0, the content-type meta tag, which declares the document as HTML
        ''' encoded in UTF-8. The http-equiv name is set through IAttributeAccessor, so it is
        ''' written into the tag exactly as given.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlMeta
            Dim __ctrl As HtmlMeta = New HtmlMeta()
            CType(__ctrl, IAttributeAccessor).SetAttribute("http-equiv", "Content-Type")
            __ctrl.Content = "text/html; charset=utf-8"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds head child 1, the viewport meta tag. Setting width to the device width, with
        ''' maximum-scale 1.0 and user-scalable 0, asks mobile browsers to lay the page out at
        ''' screen width and not to let the user zoom.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlMeta
            Dim __ctrl As HtmlMeta = New HtmlMeta()
            __ctrl.Content = "width=device-width, initial-scale=1.0, maximum-scale=1.0, user-scalable=0"
            __ctrl.Name = "viewport"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds head child 2, the title element. Its text is added as a parsed literal child
        ''' rather than through a property, so it is rendered as ordinary child content of the title
        ''' tag.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As HtmlTitle
            Dim __ctrl As HtmlTitle = New HtmlTitle()
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' The newline and spaces after the words become part of the title text. Browsers
            ' collapse that whitespace when they show the title, so the visible title is just the
            ' two words.
            __parser.AddParsedSubObject(New LiteralControl("MLC Entry" & vbCrLf & "    "))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As HtmlLink
            Dim __ctrl As HtmlLink = New HtmlLink()
            ' rel is set as a plain attribute and rendered as written. HtmlLink exposes only Href
            ' as a typed property, so every other attribute on these links goes through
            ' IAttributeAccessor.
            CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
            ' A relative href is taken from the page's folder ~/OP/, so ../Img/favicon.ico points
            ' to ~/Img/favicon.ico.
            __ctrl.Href = "../Img/favicon.ico"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds head child 4, the EMRStyle stylesheet link. The browser applies stylesheets in
        ''' document order, so for rules of equal specificity the links rendered after it, children
        ''' 5 to 8, override this one.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As HtmlLink
            Dim __ctrl As HtmlLink = New HtmlLink()
            __ctrl.Href = "../css/EMRStyle.css"
            CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds head child 5, the EMRPatientRecord stylesheet link. It is rendered right after
        ''' EMRStyle and before both jQuery UI theme links.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As HtmlLink
            Dim __ctrl As HtmlLink = New HtmlLink()
            __ctrl.Href = "../CSS/EMRPatientRecord.css"
            CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds head child 6, the first jQuery UI theme link. It sets no type attribute, and a
        ''' stylesheet link without one is still loaded as CSS.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As HtmlLink
            Dim __ctrl As HtmlLink = New HtmlLink()
            __ctrl.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
            CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds head child 7, the datetimepicker stylesheet. It is the last head child written
        ''' before the first resource chunk, which __Render__control2 places between this link and
        ''' child 8.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As HtmlLink
            Dim __ctrl As HtmlLink = New HtmlLink()
            __ctrl.Href = "../CSS/jquery.datetimepicker.css"
            CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As HtmlLink
            Dim __ctrl As HtmlLink = New HtmlLink()
            ' Same stylesheet href as __BuildControl__control9, this time with a type attribute.
            ' It is rendered as head child 8, after the first resource chunk.
            __ctrl.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
            CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the head and its nine children in a fixed order. Each child comes from its own
        ''' build method, and the index __Render__control2 later uses for it is the position at
        ''' which it is added here, not the local variable that briefly holds it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlHead
            ' The constructor argument is the tag name, so the control renders as a head element.
            Dim __ctrl As HtmlHead = New HtmlHead("head")
            Dim __ctrl1 As HtmlMeta = Me.__BuildControl__control3()
            Dim __ctrl2 As HtmlMeta
            Dim __ctrl3 As HtmlTitle
            Dim __ctrl4, __ctrl5, __ctrl6, __ctrl7, __ctrl8, __ctrl9 As HtmlLink
            ' AddParsedSubObject appends to the head's Controls collection the same way markup
            ' children would be added, so each call's place in this sequence becomes that child's
            ' index, starting at 0.
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(__ctrl1)
            __ctrl2 = Me.__BuildControl__control4()
            __parser.AddParsedSubObject(__ctrl2)
            __ctrl3 = Me.__BuildControl__control5()
            __parser.AddParsedSubObject(__ctrl3)
            __ctrl4 = Me.__BuildControl__control6()
            __parser.AddParsedSubObject(__ctrl4)
            __ctrl5 = Me.__BuildControl__control7()
            __parser.AddParsedSubObject(__ctrl5)
            __ctrl6 = Me.__BuildControl__control8()
            __parser.AddParsedSubObject(__ctrl6)
            __ctrl7 = Me.__BuildControl__control9()
            __parser.AddParsedSubObject(__ctrl7)
            __ctrl8 = Me.__BuildControl__control10()
            __parser.AddParsedSubObject(__ctrl8)
            __ctrl9 = Me.__BuildControl__control11()
            __parser.AddParsedSubObject(__ctrl9)
            ' With this delegate the head writes only what __Render__control2 writes. A control
            ' appended to the head later, at index 9 or beyond, is never rendered unless that
            ' method is changed to render it.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control2))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Render delegate for the head, set in __BuildControl__control2. The framework passes the
        ''' writer and the head itself as parameterContainer. This method writes the head's children
        ''' by index, mixed with resource text and two date strings, which rendering the children
        ''' one after another could not produce.
        ''' </summary>
        Private Sub __Render__control2(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            ' Children are rendered by position, in the order __BuildControl__control2 added them:
            ' 0 content-type meta, 1 viewport meta, 2 title, 3 favicon link, 4 EMRStyle, 5
            ' EMRPatientRecord, 6 jQuery UI theme, 7 datetimepicker, 8 the second jQuery UI theme
            ' link. Adding, removing or reordering a child there shifts every index here.
            parameterContainer.Controls(0).RenderControl(__w)
            parameterContainer.Controls(1).RenderControl(__w)
            parameterContainer.Controls(2).RenderControl(__w)
            parameterContainer.Controls(3).RenderControl(__w)
            parameterContainer.Controls(4).RenderControl(__w)
            parameterContainer.Controls(5).RenderControl(__w)
            parameterContainer.Controls(6).RenderControl(__w)
            parameterContainer.Controls(7).RenderControl(__w)
            ' Writes the first 424 characters of the shared resource, placed between the
            ' datetimepicker stylesheet (child 7) and the second jQuery UI link (child 8).
            Me.WriteUTF8ResourceString(__w, 0, 424, True)
            ' Child 8 is written between the first and second resource chunks, so moving this line
            ' changes where the second theme link appears relative to that text.
            parameterContainer.Controls(8).RenderControl(__w)
            ' Each resource range starts where the previous one ended. The first is 0 + 424 = 424,
            ' this one is 424 + 5312 = 5736, and the next starts at 5736. The ranges used in this
            ' class run on without gaps up to 45323 + 411 = 45734. A start or length that does not
            ' match the shared resource cuts markup or script mid-token.
            Me.WriteUTF8ResourceString(__w, 424, 5312, True)
            ' Stamped at render time from the server's local clock. In a custom format, '/' and
            ' ':' become the current culture's separators and tt becomes its AM/PM designator, so
            ' the culture chosen in InitializeCulture shapes this text. hh is the 12-hour clock:
            ' 14:05:09 prints as 02:05:09, with tt giving PM under en-US.
            __w.Write(DateTime.Now.ToString("MM/dd/yyyy hh:mm:ss tt"))
            ' This text closes the quoted value and the statement that the preceding resource
            ' chunk opened, so the text on both sides of the two date writes has to stay paired.
            __w.Write("');" & vbCrLf & "            //var serverdate = '")
            ' Day first, then month, then the four-digit year, with no time part. The '/' still
            ' becomes the current culture's date separator, so under a culture that uses '/', the
            ' fifth day of the third month is written as 05/03 followed by the year. It follows a
            ' literal that ends with an opening quote, so this value lands inside a quoted string
            ' in the emitted script.
            __w.Write(DateTime.Now.ToString("dd/MM/yyyy"))
            ' Runs 34157 characters from 5736 to 39893, which is exactly where the chunk placed
            ' inside td1 starts.
            Me.WriteUTF8ResourceString(__w, 5736, 34157, True)
        End Sub

        ''' <summary>
        ''' Builds the TitleDisplay div at the top of the body. It is added straight to the page,
        ''' outside form1 and UpdatePanel2, so partial postbacks never redraw it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivPatientTitle() As HtmlGenericControl
            Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            ' The field is assigned before any property is set, so MLCEntry sees the same instance
            ' that gets rendered.
            Me.divPatientTitle = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "TitleDisplay")
            __ctrl.ID = "divPatientTitle"
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' The caption is a literal child. Setting InnerText or InnerHtml on divPatientTitle
            ' replaces this text instead of adding to it.
            __parser.AddParsedSubObject(New LiteralControl("MLC Entry" & vbCrLf & "    "))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the ScriptManager. A page may hold only one, and MLCEntry reaches this one
        ''' through the ScriptManager1 field assigned below.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager1() As ScriptManager
            Dim __ctrl As ScriptManager = New ScriptManager()
            Me.ScriptManager1 = __ctrl
            __ctrl.ID = "ScriptManager1"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Template build method for divLoadMessage. The framework calls it with the template's
        ''' container each time the UpdateProgress instantiates its template. It adds a single
        ''' literal, so the progress area contains no server controls that code could reach.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control12(ByVal __ctrl As Control)
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' This text is shown only while a partial postback is in progress.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div class=""divLoadStatus"">" & vbCrLf & "                Processing.. Please Wait...</div>" & vbCrLf & "        "))
        End Sub

        ''' <summary>
        ''' Builds the UpdateProgress. Its template content is not built here.
        ''' CompiledTemplateBuilder holds a delegate to __BuildControl__control12 and calls it only
        ''' when the template is instantiated.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivLoadMessage() As UpdateProgress
            Dim __ctrl As UpdateProgress = New UpdateProgress()
            Me.divLoadMessage = __ctrl
            ' No AssociatedUpdatePanelID is set, so this progress template appears for any partial
            ' postback on the page.
            __ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control12))
            __ctrl.ID = "divLoadMessage"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the patient ID search box. It shares the AppSearchText class with txtMlcNo,
        ''' txtRegDt and txtRegDate, and server code reads what was typed through txtPatientID.Value
        ''' after a postback.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtPatientID() As HtmlInputText
            Dim __ctrl As HtmlInputText = New HtmlInputText()
            Me.txtPatientID = __ctrl
            ' TemplateControl gives the control this page as its template context, which is what
            ' it resolves relative paths against.
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtPatientID"
            CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Patient ID")
            ' MaxLength only limits typing in the browser. The server receives whatever is posted.
            __ctrl.MaxLength = 10
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "AppSearchText")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 60%;")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the first of five hidden fields that follow txtPatientID in one cell. A hidden
        ''' input posts its Value with the form, so whatever server code or script stores here comes
        ''' back on the next postback without being shown to the user.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhfmhcode() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hfmhcode = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hfmhcode"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Built like hfmhcode, with no starting value, so it renders an empty value until server
        ''' code or script fills it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhfuserCode() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hfuserCode = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hfuserCode"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Another hidden field in the same cell. It is separate from the visible txtPatientID, so
        ''' the two can hold different values at the same time.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhfPatientID() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hfPatientID = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hfPatientID"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Same hidden-field pattern as the three before it, also with no starting value.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhidPrevSlno() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidPrevSlno = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "hidPrevSlno"
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the hdnautodob flag. HtmlInputHidden loads posted data after it has been built,
        ''' so a postback that carries another value replaces the Y set below for the rest of that
        ''' request.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnautodob() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnautodob = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "hdnautodob"
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ' Starts as "Y" on every fresh build of the page.
            __ctrl.Value = "Y"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the MLC# field that sits inside tdCheck. Because it is disabled, any number shown
        ''' here has to be put into its value by server code or script.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtMlcNo() As HtmlInputText
            Dim __ctrl As HtmlInputText = New HtmlInputText()
            Me.txtMlcNo = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtMlcNo"
            CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "MLC#")
            __ctrl.MaxLength = 10
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "AppSearchText")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 20%;")
            ' The browser leaves disabled fields out of the form post, so no typed value for
            ' txtMlcNo comes back on postback.
            __ctrl.Disabled = True
            Return __ctrl
        End Function

        ''' <summary>
        ''' tdCheck's only server child is txtMlcNo.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltdCheck() As HtmlTableCell
            ' The constructor argument is the tag name. tdCheck gets only an ID and no other
            ' attributes, so it renders as a bare td element with its id.
            Dim __ctrl As HtmlTableCell = New HtmlTableCell("td")
            Me.tdCheck = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "tdCheck"
            Dim __ctrl1 As HtmlInputText
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' Whitespace literals are child controls too, so txtMlcNo is child 1 of tdCheck,
            ' between the literals at indices 0 and 2.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                   "))
            __ctrl1 = Me.__BuildControltxtMlcNo()
            __parser.AddParsedSubObject(__ctrl1)
            __parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "                                    "))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the RegDate caption placed in front of txtRegDt. It has no for attribute, so
        ''' clicking the caption does not move focus to the field.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlLabel1() As HtmlGenericControl
            Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("label")
            Me.Label1 = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "Label1"
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        RegDate"))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the read-only registration date field. The DD/MM/YYYY placeholder is day first,
        ''' and MaxLength 10 fits exactly that form: two digits, slash, two digits, slash, four
        ''' digits, 2 + 1 + 2 + 1 + 4 = 10.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtRegDt() As HtmlInputText
            Dim __ctrl As HtmlInputText = New HtmlInputText()
            Me.txtRegDt = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ' Unlike the disabled txtMlcNo, a readonly field is still posted with the form. Users
            ' cannot type here, so its value comes only from the server or from script.
            CType(__ctrl, IAttributeAccessor).SetAttribute("readonly", "readonly")
            __ctrl.ID = "txtRegDt"
            CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "DD/MM/YYYY")
            __ctrl.MaxLength = 10
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "AppSearchText")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 40%;")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Hidden field placed right after txtRegDt in the same cell, with no starting value.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnRegDt() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnRegDt = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "hdnRegDt"
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the Date caption for txtRegDate, in the same way as Label1 and also with no for
        ''' attribute.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControllblRegDate() As HtmlGenericControl
            Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("label")
            Me.lblRegDate = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "lblRegDate"
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        Date"))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Built like txtRegDt: read-only, day-first placeholder, 10-character limit and 40% width,
        ''' but placed in the next cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtRegDate() As HtmlInputText
            Dim __ctrl As HtmlInputText = New HtmlInputText()
            Me.txtRegDate = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(__ctrl, IAttributeAccessor).SetAttribute("readonly", "readonly")
            __ctrl.ID = "txtRegDate"
            CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "DD/MM/YYYY")
            __ctrl.MaxLength = 10
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "AppSearchText")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 40%;")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Hidden field after txtRegDate. The resource range that follows it in UpdatePanel2's
        ''' template begins at 41191.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnRenRegdate() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnRenRegdate = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "hdnRenRegdate"
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the title drop-down. No items are added here, so the list is empty when built and
        ''' shows choices only after something outside this class adds them.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlcmbtitle() As DropDownList
            Dim __ctrl As DropDownList = New DropDownList()
            Me.cmbtitle = __ctrl
            ' The stylesheet-theme skin is applied first, so the properties set after this line
            ' override anything the skin sets.
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "cmbtitle"
            ' No postback here. Changing the title only runs the client function GetSex.
            __ctrl.AutoPostBack = False
            CType(__ctrl, IAttributeAccessor).SetAttribute("name", "cmbtitle")
            CType(__ctrl, IAttributeAccessor).SetAttribute("onchange", "GetSex()")
            ' size 1 makes the select show as a single-row drop-down instead of a list box.
            CType(__ctrl, IAttributeAccessor).SetAttribute("size", "1")
            CType(__ctrl, IAttributeAccessor).SetAttribute("Style", "width: 100%;padding:2.2px;")
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewText")
            ' data-manname and data-tab are copied into the markup unchanged. Nothing in this
            ' class reads them.
            CType(__ctrl, IAttributeAccessor).SetAttribute("data-manname", "Sa_Code")
            CType(__ctrl, IAttributeAccessor).SetAttribute("data-tab", "first")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the first-name field, the first visible input in the row after cmbtitle. It
        ''' carries the classes NewText, Mandatoryinpage and AlphabetsOnly, and page script or
        ''' stylesheets can select it by any of them.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtFirstName() As HtmlInputText
            Dim __ctrl As HtmlInputText = New HtmlInputText()
            Me.txtFirstName = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtFirstName"
            CType(__ctrl, IAttributeAccessor).SetAttribute("title", "First Name")
            __ctrl.Name = "txtFirstName"
            CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "First Name")
            ' Uppercase is display-only. The posted value keeps the case the user typed.
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width:95%; text-transform: uppercase;")
            CType(__ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            __ctrl.MaxLength = 35
            ' Mandatoryinpage is also on cmbGender, txtDOB, cmbmlctype, txtplace, txtdescription
            ' and cmbDoctor. Removing the class from a field drops it from whatever acts on that
            ' class.
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewText Mandatoryinpage AlphabetsOnly")
            ' pasteable is set with an empty value and nothing in this class reads it. Whatever
            ' effect it has comes from page script.
            CType(__ctrl, IAttributeAccessor).SetAttribute("pasteable", "")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Hidden field built right after txtFirstName in the same cell. The resource range that
        ''' follows it starts at 41964.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnFirstName() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnFirstName = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "hdnFirstName"
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return __ctrl
        End Function

        ''' <summary>
        ''' First gender item, with an empty Value and the text Select. As the first item it is what
        ''' the list shows by default, and while it is selected cmbGender.SelectedValue is the empty
        ''' string.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control15() As ListItem
            Dim __ctrl As ListItem = New ListItem()
            __ctrl.Value = ""
            __ctrl.Text = "Select"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As ListItem
            Dim __ctrl As ListItem = New ListItem()
            ' The stored gender codes are the single letters M, F, T and O. The display text can
            ' change without affecting them.
            __ctrl.Value = "M"
            __ctrl.Text = "Male"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As ListItem
            Dim __ctrl As ListItem = New ListItem()
            __ctrl.Value = "F"
            __ctrl.Text = "Female"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control18() As ListItem
            Dim __ctrl As ListItem = New ListItem()
            __ctrl.Value = "T"
            __ctrl.Text = "Transgender"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As ListItem
            Dim __ctrl As ListItem = New ListItem()
            __ctrl.Value = "O"
            __ctrl.Text = "Others"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Fills cmbGender's Items in display order: Select, Male, Female, Transgender and Others,
        ''' at indices 0 to 4. Inserting an item in the middle shifts every later index, which
        ''' matters to any code that selects by index rather than by value.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control14(ByVal __ctrl As ListItemCollection)
            Dim __ctrl1 As ListItem = Me.__BuildControl__control15()
            __ctrl.Add(__ctrl1)
            Dim __ctrl2 As ListItem = Me.__BuildControl__control16()
            __ctrl.Add(__ctrl2)
            Dim __ctrl3 As ListItem = Me.__BuildControl__control17()
            __ctrl.Add(__ctrl3)
            Dim __ctrl4 As ListItem = Me.__BuildControl__control18()
            __ctrl.Add(__ctrl4)
            Dim __ctrl5 As ListItem = Me.__BuildControl__control19()
            __ctrl.Add(__ctrl5)
        End Sub

        ''' <summary>
        ''' Builds the gender drop-down placed at the start of td1. Unlike cmbtitle, cmbmlctype and
        ''' cmbDoctor, its items are added here at build time, so they exist before view state and
        ''' posted data are applied.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlcmbGender() As DropDownList
            Dim __ctrl As DropDownList = New DropDownList()
            Me.cmbGender = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            CType(__ctrl, IAttributeAccessor).SetAttribute("name", "cmbGender")
            CType(__ctrl, IAttributeAccessor).SetAttribute("size", "1")
            __ctrl.ID = "cmbGender"
            ' On a DropDownList, CssClass renders as the class attribute of the select element.
            __ctrl.CssClass = "NewText Mandatoryinpage"
            ' The attribute key is written with a capital S. HTML treats it the same as style,
            ' because attribute names are case-insensitive.
            CType(__ctrl, IAttributeAccessor).SetAttribute("Style", "width: 100px;padding:2.4px;")
            Me.__BuildControl__control14(__ctrl.Items)
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the date-of-birth field that td1 places after its inner resource range. NewCal2
        ''' receives the field's id and the format 'ddmmyyyy' as its two arguments.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtDOB() As HtmlInputText
            Dim __ctrl As HtmlInputText = New HtmlInputText()
            Me.txtDOB = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtDOB"
            CType(__ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "DD/MM/YYYY")
            __ctrl.MaxLength = 11
            ' datefortxt appears only on this field in this class. Together with Mandatoryinpage,
            ' it is a hook that page script and stylesheets can select on.
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewText Mandatoryinpage datefortxt")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 80%")
            ' The script names the element by the literal id 'txtDOB'. This matches only while the
            ' ID stays txtDOB and no naming container wraps the control.
            CType(__ctrl, IAttributeAccessor).SetAttribute("onfocus", "javascript:NewCal2('txtDOB','ddmmyyyy')")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtAgeYears() As HtmlInputText
            Dim __ctrl As HtmlInputText = New HtmlInputText()
            Me.txtAgeYears = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtAgeYears"
            ' Returning false from an inline keypress handler cancels the key, so whatever
            ' NumbersOnly returns decides whether the character is entered. Pasting does not fire
            ' keypress.
            CType(__ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
            CType(__ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "YY")
            ' Three digits allow 0 to 999 years. Months and days below allow two digits each, 0 to
            ' 99. NumbersOnly is attached to keypress only.
            __ctrl.MaxLength = 3
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewText AppSearchText")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 20%; padding-left: 3px;")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Months part of the age, built like txtAgeYears but with a two-character limit and a 25%
        ''' width.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtAgeMonths() As HtmlInputText
            Dim __ctrl As HtmlInputText = New HtmlInputText()
            Me.txtAgeMonths = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtAgeMonths"
            CType(__ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
            CType(__ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "MM")
            __ctrl.MaxLength = 2
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewText AppSearchText")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 25%; padding-left: 3px;")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Days part of the age, built the same way with a two-character limit and a 30% width.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtAgeDays() As HtmlInputText
            Dim __ctrl As HtmlInputText = New HtmlInputText()
            Me.txtAgeDays = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtAgeDays"
            CType(__ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
            CType(__ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "DD")
            __ctrl.MaxLength = 2
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewText AppSearchText")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 30%; padding-left: 3px;")
            Return __ctrl
        End Function

        ''' <summary>
        ''' td1 is a single server cell, but its children include the date-of-birth field, the
        ''' Years, Months and Days inputs with their surrounding cell tags, and closing row and
        ''' table tags. Hiding or replacing td1 removes all of that markup together.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltd1() As HtmlTableCell
            Dim __ctrl As HtmlTableCell = New HtmlTableCell("td")
            Me.td1 = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "td1"
            Dim __ctrl1 As DropDownList
            Dim __ctrl2, __ctrl3, __ctrl4, __ctrl5 As HtmlInputText
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            __ctrl1 = Me.__BuildControlcmbGender()
            ' cmbGender follows the leading whitespace literal, so it is child 1 of td1. The
            ' resource literal, txtDOB, the Age inputs and their surrounding literals follow at
            ' higher indices.
            __parser.AddParsedSubObject(__ctrl1)
            ' Covers 39893 to 40434 (39893 + 541), following straight on from the last head chunk.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(39893, 541, True))
            __ctrl2 = Me.__BuildControltxtDOB()
            __parser.AddParsedSubObject(__ctrl2)
            ' Ends td1's own cell and opens the Age cell. On the server side, everything that
            ' follows is still a child of td1.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 28%"">Age :" & vbCrLf & "                                                "))
            __ctrl3 = Me.__BuildControltxtAgeYears()
            __parser.AddParsedSubObject(__ctrl3)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                Years" & vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 23%"">" & vbCrLf & "                                                "))
            __ctrl4 = Me.__BuildControltxtAgeMonths()
            __parser.AddParsedSubObject(__ctrl4)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                Months" & vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 20%"">" & vbCrLf & "                                                "))
            __ctrl5 = Me.__BuildControltxtAgeDays()
            __parser.AddParsedSubObject(__ctrl5)
            ' These closing row and table tags are emitted only while td1 renders.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                Days" & vbCrLf & "                                            </td>" & vbCrLf & "                                        </tr>" & vbCrLf & "                                    </table>" & vbCrLf & "                                "))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the first of four address lines. All four share a 40-character limit, uppercase
        ''' display, the NewText class and data-tab first. Their widths alternate between 37% and
        ''' 40%, and the even-numbered lines also get a 2% right margin.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtAddress1() As HtmlInputText
            Dim __ctrl As HtmlInputText = New HtmlInputText()
            Me.txtAddress1 = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(__ctrl, IAttributeAccessor).SetAttribute("title", "Address Line 1")
            __ctrl.ID = "txtAddress1"
            __ctrl.Name = "txtAddress1"
            CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Address Line 1")
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewText ")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 37%; text-transform: uppercase;")
            CType(__ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            __ctrl.MaxLength = 40
            CType(__ctrl, IAttributeAccessor).SetAttribute("pasteable", "")
            CType(__ctrl, IAttributeAccessor).SetAttribute("data-tab", "first")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Only the first address line has a hidden companion field. It is placed between
        ''' txtAddress1 and txtAddress2 in the same cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnAddress1() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnAddress1 = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "hdnAddress1"
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtAddress2() As HtmlInputText
            Dim __ctrl As HtmlInputText = New HtmlInputText()
            Me.txtAddress2 = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtAddress2"
            __ctrl.Name = "txtAddress2"
            CType(__ctrl, IAttributeAccessor).SetAttribute("title", "Address Line 2")
            CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Address Line 2")
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewText ")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 40%; text-transform: uppercase;margin-right:2%;")
            CType(__ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            __ctrl.MaxLength = 40
            CType(__ctrl, IAttributeAccessor).SetAttribute("pasteable", "")
            CType(__ctrl, IAttributeAccessor).SetAttribute("data-tab", "first")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtAddress3() As HtmlInputText
            Dim __ctrl As HtmlInputText = New HtmlInputText()
            Me.txtAddress3 = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtAddress3"
            __ctrl.Name = "txtAddress3"
            CType(__ctrl, IAttributeAccessor).SetAttribute("title", "Address Line 3")
            CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Address Line 3")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 37%; text-transform: uppercase; ")
            CType(__ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            __ctrl.MaxLength = 40
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewText ")
            CType(__ctrl, IAttributeAccessor).SetAttribute("pasteable", "")
            CType(__ctrl, IAttributeAccessor).SetAttribute("data-tab", "first")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtAddress4() As HtmlInputText
            Dim __ctrl As HtmlInputText = New HtmlInputText()
            Me.txtAddress4 = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtAddress4"
            __ctrl.Name = "txtAddress4"
            CType(__ctrl, IAttributeAccessor).SetAttribute("title", "Address Line 4")
            CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Address Line 4")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 40%; text-transform: uppercase;  margin-right: 2%;")
            CType(__ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            __ctrl.MaxLength = 40
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewText ")
            CType(__ctrl, IAttributeAccessor).SetAttribute("pasteable", "")
            CType(__ctrl, IAttributeAccessor).SetAttribute("data-tab", "first")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the e-mail field. Its type is text, not email, so the browser does not check the
        ''' address format itself.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtEmail() As HtmlInputText
            Dim __ctrl As HtmlInputText = New HtmlInputText()
            Me.txtEmail = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtEmail"
            __ctrl.Name = "txtEmail"
            CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "yourmail@domain.com")
            ' Lowercase is display-only. The posted value keeps the case the user typed.
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 37%; text-transform: lowercase;")
            CType(__ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            __ctrl.MaxLength = 70
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewText")
            CType(__ctrl, IAttributeAccessor).SetAttribute("data-manname", "Ptc_Email")
            CType(__ctrl, IAttributeAccessor).SetAttribute("data-tab", "first")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the mobile number field. Unlike txtPin and the age fields, it has no NumbersOnly
        ''' keypress handler. Its input is handled on focus by maskeditMobileNo, using the format
        ''' held in hdnMobileNoFormat.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtMobile() As HtmlInputText
            Dim __ctrl As HtmlInputText = New HtmlInputText()
            Me.txtMobile = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtMobile"
            __ctrl.Name = "txtMobile"
            CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Mobile Number")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 33.8%;")
            CType(__ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            __ctrl.MaxLength = 20
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewText")
            CType(__ctrl, IAttributeAccessor).SetAttribute("data-manname", "ptc_mobile")
            CType(__ctrl, IAttributeAccessor).SetAttribute("data-tab", "first")
            CType(__ctrl, IAttributeAccessor).SetAttribute("pasteable", "")
            ' hdnMobileNoFormat.value reads the hidden field through its element id as a global
            ' name, so the ID set on hdnMobileNoFormat must not change.
            CType(__ctrl, IAttributeAccessor).SetAttribute("onfocus", "javascript:maskeditMobileNo(hdnMobileNoFormat.value)")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Holds the format string that txtMobile's focus handler reads. No value is set here, so
        ''' it holds only what server code or script puts into it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnMobileNoFormat() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnMobileNoFormat = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnMobileNoFormat"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the Region label cell, the first of trRegion's two cells. It has no ID, so server
        ''' code cannot find it with FindControl.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control21() As HtmlTableCell
            Dim __ctrl As HtmlTableCell = New HtmlTableCell("td")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "white-space: nowrap;")
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "LeftLabel")
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl("Region" & vbCrLf & "                                "))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the Region text field. hidRegion, built next, sits beside it in the same cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtRegion() As HtmlInputText
            Dim __ctrl As HtmlInputText = New HtmlInputText()
            Me.txtRegion = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtRegion"
            __ctrl.Name = "txtRegion"
            CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Region")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 37%; ")
            CType(__ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            __ctrl.MaxLength = 40
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewText")
            CType(__ctrl, IAttributeAccessor).SetAttribute("data-manname", "Rg_Code")
            CType(__ctrl, IAttributeAccessor).SetAttribute("data-tab", "first")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Hidden field for the region, placed right after txtRegion in the same cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhidRegion() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidRegion = __ctrl
            __ctrl.ID = "hidRegion"
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width:35px")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the pin code field. MaxLength 6 caps typed input at six characters, and
        ''' NumbersOnly is consulted on each keypress. Text that is pasted or set by script does not
        ''' fire keypress.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtPin() As HtmlInputText
            Dim __ctrl As HtmlInputText = New HtmlInputText()
            Me.txtPin = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtPin"
            __ctrl.Name = "txtPin"
            __ctrl.MaxLength = 6
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 33.8%; margin-right: 2%;")
            CType(__ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(__ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
            CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Pincode")
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewText")
            CType(__ctrl, IAttributeAccessor).SetAttribute("data-manname", "Ptc_Lopin")
            CType(__ctrl, IAttributeAccessor).SetAttribute("data-tab", "first")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds trRegion's second cell, which holds txtRegion, hidRegion and txtPin with
        ''' whitespace and the Pincode caption between them. Like the label cell, it has no ID.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control22() As HtmlTableCell
            Dim __ctrl As HtmlTableCell = New HtmlTableCell("td")
            Dim __ctrl1 As HtmlInputText
            Dim __ctrl2 As HtmlInputHidden
            Dim __ctrl3 As HtmlInputText
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            __ctrl1 = Me.__BuildControltxtRegion()
            __parser.AddParsedSubObject(__ctrl1)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            __ctrl2 = Me.__BuildControlhidRegion()
            __parser.AddParsedSubObject(__ctrl2)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    Pincode&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; "))
            __ctrl3 = Me.__BuildControltxtPin()
            __parser.AddParsedSubObject(__ctrl3)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Adds the two cells to trRegion's Cells collection, label cell first. That collection
        ''' takes only table cells, which is why the row has no whitespace literals between them.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control20(ByVal __ctrl As HtmlTableCellCollection)
            Dim __ctrl1 As HtmlTableCell = Me.__BuildControl__control21()
            __ctrl.Add(__ctrl1)
            Dim __ctrl2 As HtmlTableCell = Me.__BuildControl__control22()
            __ctrl.Add(__ctrl2)
        End Sub

        ''' <summary>
        ''' trRegion is one server row holding both the Region and Pincode cells, so hiding it
        ''' removes both.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltrRegion() As HtmlTableRow
            ' The parameterless constructor gives a tr element.
            Dim __ctrl As HtmlTableRow = New HtmlTableRow()
            Me.trRegion = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "trRegion"
            Me.__BuildControl__control20(__ctrl.Cells)
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the Relationship field. hidRelation, built right after it, is its hidden
        ''' companion in the same cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtRelation() As HtmlInputText
            Dim __ctrl As HtmlInputText = New HtmlInputText()
            Me.txtRelation = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtRelation"
            __ctrl.Name = "txtRelation"
            CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Relationship")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 37%;")
            CType(__ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            __ctrl.MaxLength = 40
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewText")
            CType(__ctrl, IAttributeAccessor).SetAttribute("data-manname", "Re_Code")
            CType(__ctrl, IAttributeAccessor).SetAttribute("data-tab", "first")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidRelation() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidRelation = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "hidRelation"
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the relation name field. Its data-tab is second, the only one in this class;
        ''' every other data-tab here is first.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtrelationname() As HtmlInputText
            Dim __ctrl As HtmlInputText = New HtmlInputText()
            Me.txtrelationname = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtrelationname"
            __ctrl.Name = "txtrelationname"
            CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Name")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "text-transform:uppercase;width:33.8%;")
            CType(__ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            __ctrl.MaxLength = 30
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewText PersonelRight")
            CType(__ctrl, IAttributeAccessor).SetAttribute("data-manname", "ptc_relation")
            CType(__ctrl, IAttributeAccessor).SetAttribute("data-tab", "second")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Hidden companion built right after txtrelationname. The resource range that follows it
        ''' starts at 43475.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhidRelationname() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidRelationname = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "hidRelationname"
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds txtDTExam, a date-and-time field filled through NewCalN on focus. NewCalN
        ''' receives the field's id and the pattern 'd/m/Y h:i:s A' as its two arguments.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtDTExam() As HtmlInputText
            Dim __ctrl As HtmlInputText = New HtmlInputText()
            Me.txtDTExam = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ' Readonly, so the date and time can only come from the picker opened on focus or from
            ' script.
            CType(__ctrl, IAttributeAccessor).SetAttribute("readonly", "readonly")
            __ctrl.ID = "txtDTExam"
            CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "DD/MM/YYYY HH:MM AM/PM")
            __ctrl.MaxLength = 20
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 37%;")
            CType(__ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(__ctrl, IAttributeAccessor).SetAttribute("onfocus", "javascript:NewCalN('txtDTExam','d/m/Y h:i:s A')")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the MLC type drop-down. As with cmbtitle and cmbDoctor, no items are added here.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlcmbmlctype() As DropDownList
            Dim __ctrl As DropDownList = New DropDownList()
            Me.cmbmlctype = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "cmbmlctype"
            CType(__ctrl, IAttributeAccessor).SetAttribute("name", "cmbmlctype")
            CType(__ctrl, IAttributeAccessor).SetAttribute("size", "1")
            __ctrl.CssClass = "NewText Mandatoryinpage "
            ' Changing the MLC type posts back immediately instead of waiting for Save.
            __ctrl.AutoPostBack = True
            ' Unit stores 34.5 with the Percentage type, so the width is written out as 34.5%.
            __ctrl.Width = New Unit(34.5, UnitType.Percentage)
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "margin-right:2%;padding:2.4px; ")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the place field, a textarea. Server code reads the posted text back through
        ''' txtplace.Value.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtplace() As HtmlTextArea
            Dim __ctrl As HtmlTextArea = New HtmlTextArea()
            Me.txtplace = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Name = "txtplace"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewText Mandatoryinpage")
            __ctrl.ID = "txtplace"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 78%;")
            ' HtmlTextArea has no MaxLength property, so the limit is written as a plain attribute
            ' that the browser enforces: 250 characters here and 500 for txtdescription.
            CType(__ctrl, IAttributeAccessor).SetAttribute("maxlength", "250")
            CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Place of Incident Occured")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds txtdescription. Its placeholder asks for the name of the person who brought the
        ''' patient, and server code reads whatever is entered through txtdescription.Value.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtdescription() As HtmlTextArea
            Dim __ctrl As HtmlTextArea = New HtmlTextArea()
            Me.txtdescription = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Name = "txtdescription"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewText Mandatoryinpage")
            __ctrl.ID = "txtdescription"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 78%;")
            CType(__ctrl, IAttributeAccessor).SetAttribute("maxlength", "500")
            CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Name of the person brought the patient")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the responsible doctor drop-down. It has no items when built, and its 2% right
        ''' margin and percentage width are set the same way as on cmbmlctype.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlcmbDoctor() As DropDownList
            Dim __ctrl As DropDownList = New DropDownList()
            Me.cmbDoctor = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "cmbDoctor"
            __ctrl.CssClass = "NewText Mandatoryinpage"
            CType(__ctrl, IAttributeAccessor).SetAttribute("name", "cmbDoctor")
            CType(__ctrl, IAttributeAccessor).SetAttribute("size", "1")
            ' Changing the responsible doctor also posts back immediately.
            __ctrl.AutoPostBack = True
            ' This is 37.8 held at single precision and widened to Double, which is why it prints
            ' as 37.79999923706055.
            __ctrl.Width = New Unit(37.79999923706055, UnitType.Percentage)
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "margin-right:2%;padding:2.4px; ")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the Save button, the first of the two submit buttons at the end of UpdatePanel2's
        ''' template.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtSave() As HtmlInputSubmit
            Dim __ctrl As HtmlInputSubmit = New HtmlInputSubmit()
            Me.btSave = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "btSave"
            ' A submit button, so Save posts the whole form, subject to request validation, as a
            ' partial postback of UpdatePanel2.
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "submit")
            ' An input button shows its value attribute as its caption. This text is therefore
            ' both the label and the value posted with the form when this button is the one
            ' clicked.
            __ctrl.Value = "Save [Alt+S]"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewButton nd")
            ' The value text names Alt+S, but the actual modifier key for accesskey depends on the
            ' browser.
            CType(__ctrl, IAttributeAccessor).SetAttribute("accesskey", "S")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "height: 30px; width: 9%;")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the Close button, styled like btSave with an extra 1% right margin.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnRegClose() As HtmlInputSubmit
            Dim __ctrl As HtmlInputSubmit = New HtmlInputSubmit()
            Me.btnRegClose = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "btnRegClose"
            ' Also a submit button, so Close posts the form the same way Save does.
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "submit")
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewButton nd")
            __ctrl.Value = "Close [Alt+O]"
            CType(__ctrl, IAttributeAccessor).SetAttribute("accesskey", "O")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "height: 30px; width: 9%; margin-right: 1%;")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the hidden btSex button. With display set to none, only script can click it. For
        ''' an HtmlInputButton of type button, a server click handler wired in MLCEntry makes it
        ''' render a postback call in its onclick.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtSex() As HtmlInputButton
            Dim __ctrl As HtmlInputButton = New HtmlInputButton()
            Me.btSex = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "btSex"
            ' Hidden and of type button, so the browser does not submit the form from it by
            ' itself.
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ' The caption never shows because the button is hidden, and a button of type button
            ' does not post its value with the form.
            __ctrl.Value = "button"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the hidden btPatientSearch button, set up the same way as btSex, so only script
        ''' can click it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtPatientSearch() As HtmlInputButton
            Dim __ctrl As HtmlInputButton = New HtmlInputButton()
            Me.btPatientSearch = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "btPatientSearch"
            ' Hidden and of type button, so the browser does not submit the form from it by
            ' itself.
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
            __ctrl.Value = "button"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Fills UpdatePanel2's content template. Fields such as txtPatientID, cmbGender and btSave
        ''' are assigned only when UpdatePanel2 builds this template, not during __BuildControlTree,
        ''' so code that reads them must run after that.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control13(ByVal __ctrl As Control)
            ' One local per server control, declared in the order the controls are added below.
            ' Each local only carries a control from its build call to AddParsedSubObject.
            Dim __ctrl1 As HtmlInputText
            Dim __ctrl2 As HtmlInputHidden
            Dim __ctrl3 As HtmlInputHidden
            Dim __ctrl4 As HtmlInputHidden
            Dim __ctrl5 As HtmlInputHidden
            Dim __ctrl6 As HtmlInputHidden
            Dim __ctrl7 As HtmlTableCell
            Dim __ctrl8 As HtmlGenericControl
            Dim __ctrl9 As HtmlInputText
            Dim __ctrl10 As HtmlInputHidden
            Dim __ctrl11 As HtmlGenericControl
            Dim __ctrl12 As HtmlInputText
            Dim __ctrl13 As HtmlInputHidden
            Dim __ctrl14 As DropDownList
            Dim __ctrl15 As HtmlInputText
            Dim __ctrl16 As HtmlInputHidden
            Dim __ctrl17 As HtmlTableCell
            Dim __ctrl18 As HtmlInputText
            Dim __ctrl19 As HtmlInputHidden
            Dim __ctrl20, __ctrl21, __ctrl22, __ctrl23, __ctrl24 As HtmlInputText
            Dim __ctrl25 As HtmlInputHidden
            Dim __ctrl26 As HtmlTableRow
            Dim __ctrl27 As HtmlInputText
            Dim __ctrl28 As HtmlInputHidden
            Dim __ctrl29 As HtmlInputText
            Dim __ctrl30 As HtmlInputHidden
            Dim __ctrl31 As HtmlInputText
            Dim __ctrl32 As DropDownList
            Dim __ctrl33, __ctrl34 As HtmlTextArea
            Dim __ctrl35 As DropDownList
            Dim __ctrl36, __ctrl37 As HtmlInputSubmit
            Dim __ctrl38, __ctrl39 As HtmlInputButton
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' This resource text and each CreateResourceBasedLiteralControl call below take a
            ' start offset and a length within the shared resource. Each one must begin where the
            ' previous range ended: 40434 + 757 = 41191, the next start.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(40434, 757, True))
            __ctrl1 = Me.__BuildControltxtPatientID()
            __parser.AddParsedSubObject(__ctrl1)
            ' This literal starts with a closing td, so the cell that holds txtPatientID is opened
            ' in the resource text before it.
            __parser.AddParsedSubObject(New LiteralControl("  </td> <td>&nbsp;" & vbCrLf & "                                        "))
            __ctrl2 = Me.__BuildControlhfmhcode()
            __parser.AddParsedSubObject(__ctrl2)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            __ctrl3 = Me.__BuildControlhfuserCode()
            __parser.AddParsedSubObject(__ctrl3)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                         "))
            __ctrl4 = Me.__BuildControlhfPatientID()
            __parser.AddParsedSubObject(__ctrl4)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            __ctrl5 = Me.__BuildControlhidPrevSlno()
            __parser.AddParsedSubObject(__ctrl5)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                         "))
            __ctrl6 = Me.__BuildControlhdnautodob()
            __parser.AddParsedSubObject(__ctrl6)
            ' Closes the hidden-field cell and writes the MLC # caption cell as plain markup. The
            ' cell after it, tdCheck, is a server control and can be reached from code.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                              <td style=""white-space: nowrap; width:5%;"" class=""LeftLabel"">MLC #" & vbCrLf & "                                </td>" & vbCrLf & "                                "))
            __ctrl7 = Me.__BuildControltdCheck()
            __parser.AddParsedSubObject(__ctrl7)
            __parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "                                 <td style=""white-space: nowrap; width: 17%; padding-left: 1%;"" align=""right"">" & vbCrLf & "                                    "))
            __ctrl8 = Me.__BuildControlLabel1()
            __parser.AddParsedSubObject(__ctrl8)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            __ctrl9 = Me.__BuildControltxtRegDt()
            __parser.AddParsedSubObject(__ctrl9)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            __ctrl10 = Me.__BuildControlhdnRegDt()
            __parser.AddParsedSubObject(__ctrl10)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td> " & vbCrLf & "                                <td style=""white-space: nowrap; width: 17%; padding-left: 1%;"" align=""right"">" & vbCrLf & "                                    "))
            __ctrl11 = Me.__BuildControllblRegDate()
            __parser.AddParsedSubObject(__ctrl11)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            __ctrl12 = Me.__BuildControltxtRegDate()
            __parser.AddParsedSubObject(__ctrl12)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            __ctrl13 = Me.__BuildControlhdnRenRegdate()
            __parser.AddParsedSubObject(__ctrl13)
            ' 41191 + 773 = 41964, where the range just before td1 begins.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(41191, 773, True))
            __ctrl14 = Me.__BuildControlcmbtitle()
            __parser.AddParsedSubObject(__ctrl14)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width:35%;padding-right:2px"">" & vbCrLf & "                                                "))
            __ctrl15 = Me.__BuildControltxtFirstName()
            __parser.AddParsedSubObject(__ctrl15)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            __ctrl16 = Me.__BuildControlhdnFirstName()
            __parser.AddParsedSubObject(__ctrl16)
            ' 41964 + 531 = 42495, where the range after td1 begins.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(41964, 531, True))
            ' td1 sits between two template ranges. Its own range, 39893 to 40434, is inside it
            ' and continues from the end of the head's last chunk.
            __ctrl17 = Me.__BuildControltd1()
            __parser.AddParsedSubObject(__ctrl17)
            ' 42495 + 276 = 42771, where the range after txtAddress2 begins.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(42495, 276, True))
            __ctrl18 = Me.__BuildControltxtAddress1()
            __parser.AddParsedSubObject(__ctrl18)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            __ctrl19 = Me.__BuildControlhdnAddress1()
            __parser.AddParsedSubObject(__ctrl19)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            __ctrl20 = Me.__BuildControltxtAddress2()
            __parser.AddParsedSubObject(__ctrl20)
            ' 42771 + 309 = 43080, where the range after txtAddress4 begins.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(42771, 309, True))
            __ctrl21 = Me.__BuildControltxtAddress3()
            __parser.AddParsedSubObject(__ctrl21)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                  " & vbCrLf & "                                    "))
            __ctrl22 = Me.__BuildControltxtAddress4()
            __parser.AddParsedSubObject(__ctrl22)
            ' 43080 + 395 = 43475, where the range after hidRelationname begins.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(43080, 395, True))
            __ctrl23 = Me.__BuildControltxtEmail()
            __parser.AddParsedSubObject(__ctrl23)
            __parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & "                                        Mobile  &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; "))
            __ctrl24 = Me.__BuildControltxtMobile()
            __parser.AddParsedSubObject(__ctrl24)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            __ctrl25 = Me.__BuildControlhdnMobileNoFormat()
            __parser.AddParsedSubObject(__ctrl25)
            ' Ends the e-mail and mobile row. trRegion renders its own tr, so this literal has to
            ' close the previous row first.
            __parser.AddParsedSubObject(New LiteralControl("                                     " & vbCrLf & "                                    </td>" & vbCrLf & "                            </tr>" & vbCrLf & "                             "))
            __ctrl26 = Me.__BuildControltrRegion()
            __parser.AddParsedSubObject(__ctrl26)
            ' The Relationship row is plain markup. Unlike trRegion, it has no server control that
            ' could hide the whole row.
            __parser.AddParsedSubObject(New LiteralControl("                            " & vbCrLf & "                            <tr>" & vbCrLf & "                                <td class=""LeftLabel"">Relationship" & vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    "))
            __ctrl27 = Me.__BuildControltxtRelation()
            __parser.AddParsedSubObject(__ctrl27)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            __ctrl28 = Me.__BuildControlhidRelation()
            __parser.AddParsedSubObject(__ctrl28)
            __parser.AddParsedSubObject(New LiteralControl("                                 " & vbCrLf & "                                    Name &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; "))
            __ctrl29 = Me.__BuildControltxtrelationname()
            __parser.AddParsedSubObject(__ctrl29)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
            __ctrl30 = Me.__BuildControlhidRelationname()
            __parser.AddParsedSubObject(__ctrl30)
            ' 43475 + 415 = 43890, where the range after cmbmlctype begins.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(43475, 415, True))
            __ctrl31 = Me.__BuildControltxtDTExam()
            __parser.AddParsedSubObject(__ctrl31)
            __parser.AddParsedSubObject(New LiteralControl("                             " & vbCrLf & "                                                      " & vbCrLf & "                                    MLC Type &nbsp;&nbsp;&nbsp; "))
            __ctrl32 = Me.__BuildControlcmbmlctype()
            __parser.AddParsedSubObject(__ctrl32)
            ' 43890 + 462 = 44352, where the range after txtplace begins.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(43890, 462, True))
            __ctrl33 = Me.__BuildControltxtplace()
            __parser.AddParsedSubObject(__ctrl33)
            ' 44352 + 292 = 44644, where the range after cmbDoctor begins.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(44352, 292, True))
            __ctrl34 = Me.__BuildControltxtdescription()
            __parser.AddParsedSubObject(__ctrl34)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                            </tr>" & vbCrLf & "                            <tr>" & vbCrLf & "                                <td>Responsible Doctor</td>" & vbCrLf & "                                <td>"))
            __ctrl35 = Me.__BuildControlcmbDoctor()
            __parser.AddParsedSubObject(__ctrl35)
            ' 44644 + 679 = 45323, which is where the body range added in __BuildControlTree
            ' begins. The template's ranges and that one therefore run on with no gap.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(44644, 679, True))
            __ctrl36 = Me.__BuildControlbtSave()
            __parser.AddParsedSubObject(__ctrl36)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            __ctrl37 = Me.__BuildControlbtnRegClose()
            __parser.AddParsedSubObject(__ctrl37)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                  "))
            __ctrl38 = Me.__BuildControlbtSex()
            __parser.AddParsedSubObject(__ctrl38)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                  "))
            __ctrl39 = Me.__BuildControlbtPatientSearch()
            __parser.AddParsedSubObject(__ctrl39)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                      " & vbCrLf & "            </div>" & vbCrLf & "            "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel2() As UpdatePanel
            Dim __ctrl As UpdatePanel = New UpdatePanel()
            ' UpdateMode and ChildrenAsTriggers stay at their defaults, Always and true. This
            ' panel therefore refreshes on every asynchronous postback on the page, not only on
            ' those raised from inside it.
            Me.UpdatePanel2 = __ctrl
            ' Everything in __BuildControl__control13 sits inside this panel. Postbacks from
            ' controls in it, such as cmbmlctype, cmbDoctor, btSave and btnRegClose, are partial
            ' postbacks that refresh only this region.
            __ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control13))
            __ctrl.ID = "UpdatePanel2"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlform1() As HtmlForm
            ' HtmlForm renders with method post and an action that points back at this page, so
            ' every submit returns here.
            Dim __ctrl As HtmlForm = New HtmlForm()
            Me.form1 = __ctrl
            __ctrl.ID = "form1"
            Dim __ctrl1 As ScriptManager
            Dim __ctrl2 As UpdateProgress
            Dim __ctrl3 As UpdatePanel
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            ' The ScriptManager is added before the UpdateProgress and UpdatePanel2, and both of
            ' those require a ScriptManager on the page ahead of them in the control tree.
            __ctrl1 = Me.__BuildControlScriptManager1()
            __parser.AddParsedSubObject(__ctrl1)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "       "))
            ' divLoadMessage sits outside UpdatePanel2, so it is not replaced when the panel's
            ' content is refreshed.
            __ctrl2 = Me.__BuildControldivLoadMessage()
            __parser.AddParsedSubObject(__ctrl2)
            ' PRTitleDiv1 is plain markup with no server control behind it, so server code cannot
            ' reach it.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div id=""PRTitleDiv1"" style=""background-color: rgb(105, 103, 101); color: white; width: 100%; height:28px;line-height: 23px;box-sizing: border-box;padding: 4px;""" & vbCrLf & "                        align=""left"" >" & vbCrLf & "                        </div> " & vbCrLf & "    "))
            __ctrl3 = Me.__BuildControlUpdatePanel2()
            __parser.AddParsedSubObject(__ctrl3)
            __parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "    "))
            Return __ctrl
        End Function

        ''' <summary>
        ''' The order of AddParsedSubObject calls is the order of the output: doctype and html,
        ''' head, title div, resource text, form, closing tags.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As op_mlcentry_aspx)
            ' The culture is set before any control is built, so later culture-dependent
            ' formatting, including the date text written in __Render__control2, uses it.
            Me.InitializeCulture()
            Dim __ctrl1 As HtmlHead
            Dim __ctrl2 As HtmlGenericControl
            Dim __ctrl3 As HtmlForm
            ' __ctrl is the page itself, passed in by FrameworkInitialize, so these calls fill the
            ' page's own Controls collection.
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' Two line breaks come before the doctype, so blank lines precede it in the output.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html>" & vbCrLf))
            __ctrl1 = Me.__BuildControl__control2()
            __parser.AddParsedSubObject(__ctrl1)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            __ctrl2 = Me.__BuildControldivPatientTitle()
            __parser.AddParsedSubObject(__ctrl2)
            ' The last range in this class, running from 45323 to 45734.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(45323, 411, True))
            ' The form follows the last resource range, so that text sits between the title div
            ' and the form.
            __ctrl3 = Me.__BuildControlform1()
            __parser.AddParsedSubObject(__ctrl3)
            ' Closes body and html after the form. This literal is the last thing the page's tree
            ' writes.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base page's own initialisation runs before the resource pointer is set and the
            ' tree is built.
            MyBase.FrameworkInitialize()
            ' Must come before __BuildControlTree, because every CreateResourceBasedLiteralControl
            ' call slices text out of this resource by offset.
            Me.SetStringResourcePointer(op_mlcentry_aspx.__stringResource, 0)
            ' Builds the full control tree for this instance. Each request gets its own page
            ' instance, so this runs on every request, while the shared resource it reads from is
            ' loaded only once.
            Me.__BuildControlTree(Me)
            ' Registers the two files listed in the constructor, so editing MLCEntry.aspx or
            ' MLCEntry.aspx.vb makes the framework rebuild this page.
            Me.AddWrappedFileDependencies(op_mlcentry_aspx.__fileDependencies)
            ' Turns on request validation for this page. Validation runs when the form, query
            ' string or cookies are first read, so markup-like text typed into a field such as
            ' txtplace raises an exception at that point, not here.
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Returns a fixed number, not one computed per request. The framework ties this page
            ' type's view state to it, so the value must be the same when the page renders and
            ' when it posts back.
            Return 1256701877
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' Adds nothing to the base page pipeline.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
