Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' Page class for the uniform issue and return screen. It inherits the code-behind type and
    ''' builds the entire control tree in code, then hands the finished tree to that base class.
    ''' Every named control is assigned to a base-class field inside its own build method, so the
    ''' code-behind can reach it. Implementing IRequiresSessionState gives each request of this page
    ''' read-write access to session state.
    ''' </summary>
    Public Class laundry_uniformissuereceiptvendor_aspx
        Inherits Global.Laundry_UniformIssueReceiptVendor
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' These shared fields are filled by the first constructor call in the application domain
        ''' and reused by every later instance.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Handle to the page's string resource. ReadStringResource fills it once. Each instance
        ''' passes it to SetStringResourcePointer in FrameworkInitialize. Every offset and length
        ''' given to WriteUTF8ResourceString and CreateResourceBasedLiteralControl in this class
        ''' points into this one resource.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' The wrapped list of file dependencies, prepared once in the constructor. It is handed to
        ''' AddWrappedFileDependencies on every request in FrameworkInitialize, so an instance must
        ''' be constructed before FrameworkInitialize runs.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' Every construction sets the virtual path. Only the first construction in the application
        ''' domain fills the two shared fields that FrameworkInitialize later reads. If a new
        ''' instance skipped the constructor, SetStringResourcePointer and
        ''' AddWrappedFileDependencies would receive unset values.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Sub New()
            ' The virtual path is per-instance state, so it is set on every construction, outside
            ' the one-time block.
            Me.AppRelativeVirtualPath = "~/Laundry/UniformIssueReceiptVendor.aspx"
            ' The flag is tested and set with no other guard. After it turns True, later
            ' constructions reuse the resource handle and dependency list without reading them
            ' again.
            If Not __initialized Then
                ' ReadStringResource returns the handle for the resource text that holds the long
                ' static markup. Later code only slices this text by offset and never copies it
                ' per request.
                __stringResource = Me.ReadStringResource()
                ' Dim dependencies(1) gives an array with upper bound 1, so it has two slots: the
                ' markup file and its code file.
                Dim dependencies(1) As String
                dependencies(0) = "~/Laundry/UniformIssueReceiptVendor.aspx"
                dependencies(1) = "~/Laundry/UniformIssueReceiptVendor.aspx.vb"
                ' Both files are registered as dependencies of this page type.
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                ' The flag is set only after both shared fields have been assigned. Within one
                ' thread, a later instance that sees True therefore finds both fields filled.
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Returning False means methods named like Page_Load are not hooked to events by their
        ''' names. Every handler has to be attached explicitly, the way BTNforClear_Click is
        ''' attached below.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Builds the title element. The text is added as a parsed literal child, so it renders
        ''' between the title tags rather than as an attribute.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlTitle
            Dim ctrl As New HtmlTitle()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Uniform Issue/Return from vendor"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlLink
            ' The favicon link gets its rel through the attribute accessor. The attribute is
            ' written into the markup exactly as given.
            Dim ctrl As New HtmlLink()
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("rel", "shortcut icon")
            ' "../" paths are resolved by the browser from the page's folder, Laundry, so moving
            ' the page to another depth breaks the favicon and stylesheet links.
            ctrl.Href = "../Img/favicon.ico"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the link to the page's own stylesheet. Its position as the third head child is
        ''' what __RenderHead1 relies on.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlLink
            Dim ctrl As New HtmlLink()
            Dim attrs As IAttributeAccessor = ctrl
            ctrl.Href = "../css/LaundryStyle.css"
            attrs.SetAttribute("rel", "stylesheet")
            attrs.SetAttribute("type", "text/css")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the link to the jQuery UI theme stylesheet. Like the other links, its path is
        ''' relative to the page's folder. Its position as the fourth head child is fixed by
        ''' __BuildControlHead1.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As HtmlLink
            Dim ctrl As New HtmlLink()
            Dim attrs As IAttributeAccessor = ctrl
            ctrl.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
            attrs.SetAttribute("rel", "stylesheet")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the head and adds its children in a fixed order: title, favicon, laundry
        ''' stylesheet, jQuery UI stylesheet. That order sets the Controls indexes 0 to 3 that
        ''' __RenderHead1 renders by position, so any change here has to be matched there.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlHead1() As HtmlHead
            ' The tag name "head" is passed to the constructor, so the element renders as a head
            ' tag. The assignment to Head1 comes next, so the code-behind's field points at this
            ' instance before any children are added.
            Dim ctrl As New HtmlHead("head")
            Head1 = ctrl
            ctrl.ID = "Head1"
            Dim title As HtmlTitle = __BuildControl__control2()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(title)
            Dim favicon As HtmlLink = __BuildControl__control3()
            parser.AddParsedSubObject(favicon)
            Dim styleLink As HtmlLink = __BuildControl__control4()
            parser.AddParsedSubObject(styleLink)
            Dim jqueryLink As HtmlLink = __BuildControl__control5()
            parser.AddParsedSubObject(jqueryLink)
            ' The render delegate replaces normal child rendering for the head, so anything added
            ' to Head1 also has to be rendered explicitly in __RenderHead1.
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderHead1))
            Return ctrl
        End Function

        ''' <summary>
        ''' Renders the head children by position, in the order __BuildControlHead1 adds them: 0 is
        ''' the title, 1 the favicon link, 2 the laundry stylesheet and 3 the jQuery UI stylesheet.
        ''' Adding, removing or reordering a child there shifts these indexes. A fifth child would
        ''' not be rendered at all, because only indexes 0 to 3 are written here.
        ''' </summary>
        Private Sub __RenderHead1(__w As HtmlTextWriter, parameterContainer As Control)
            ' RenderControl is called on each child directly, and each call still respects that
            ' child's Visible setting. Setting one of these links invisible from server code
            ' therefore drops just that element and leaves the indexes unchanged.
            parameterContainer.Controls(0).RenderControl(__w)
            parameterContainer.Controls(1).RenderControl(__w)
            parameterContainer.Controls(2).RenderControl(__w)
            parameterContainer.Controls(3).RenderControl(__w)
            ' The head markup comes from the string resource in two slices, with the rendered id
            ' of cmdSave written between them. Each slice is an offset and a length, and the
            ' slices lie end to end: the first covers 0 plus 12417, the second starts at 12417 and
            ' runs 15419, ending at 27836. 27836 is exactly where the remarks cell slice begins.
            ' Editing the resource text means every later offset in this class has to move with
            ' it.
            Me.WriteUTF8ResourceString(__w, 0, 12417, True)
            ' ClientID is written rather than the literal text "cmdSave", so the head markup
            ' follows whatever id the button actually renders with. This runs at render time,
            ' after __BuildControlform1 has assigned cmdSave, even though the head is built before
            ' the form.
            __w.Write(cmdSave.ClientID)
            Me.WriteUTF8ResourceString(__w, 12417, 15419, True)
        End Sub

        ''' <summary>
        ''' Creates the page's single ScriptManager and stores it in ScriptManger1.
        ''' __BuildControlform1 adds it as the first server control in the form.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlScriptManger1() As ScriptManager
            Dim ctrl As New ScriptManager()
            ' A page may hold only one ScriptManager. UpdatePanel1 and UpdateProgess1 both depend
            ' on it being present.
            ScriptManger1 = ctrl
            ctrl.ID = "ScriptManger1"
            Return ctrl
        End Function

        ''' <summary>
        ''' Fills the progress template with one literal div of class divLoadStatus. The template is
        ''' instantiated by UpdateProgess1 itself, so nothing else in the page refers to this div.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control7(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""divLoadStatus"">" & vbCrLf & "                    Processing.. Please Wait...</div>" & vbCrLf & "            "))
        End Sub

        ''' <summary>
        ''' Builds the progress indicator. The template is given as a builder delegate, so
        ''' __BuildControl__control7 runs only when the progress control creates its content, not
        ''' while the page tree is built.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdateProgess1() As UpdateProgress
            Dim ctrl As New UpdateProgress()
            UpdateProgess1 = ctrl
            ' No AssociatedUpdatePanelID is set, so this progress text shows during any
            ' asynchronous postback on the page.
            ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control7))
            ctrl.ID = "UpdateProgess1"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the document number box in the first entry row. Server code sets its value. The
        ''' user cannot type here, because the box is disabled below.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtDocNo() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtDocNo = ctrl
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "text")
            ' Size 15 sets the visible width in characters. MaxLength 10 sets the limit on typed
            ' input. The two are independent, so the box is wider than any value it accepts.
            ctrl.Size = 15
            attrs.SetAttribute("class", "Mandatory")
            ctrl.ID = "txtDocNo"
            attrs.SetAttribute("autofocus", "")
            attrs.SetAttribute("autocomplete", "off")
            ctrl.Value = ""
            ' tabindex values run from 1 to 20 across the page, and some are shared. Both quantity
            ' boxes use 7. chkIron and imgAdd use 9. cmdClose and txtDocNoSearch use 15. The
            ' read-only rate fields and txtDateSearch use 16. Browsers order equal tabindex values
            ' by their position in the document.
            attrs.SetAttribute("tabindex", "1")
            attrs.SetAttribute("style", "text-align: right; padding-right: 1px;")
            ' Disabled, so the browser leaves txtDocNo out of the posted form.
            ctrl.Disabled = True
            attrs.SetAttribute("placeholder", "Doc#")
            ' MaxLength 10 matches txtDocNoSearch, so a document number fits in both boxes.
            ctrl.MaxLength = 10
            Return ctrl
        End Function

        ''' <summary>
        ''' The document number cell is the only cell in DataEntryRow_1 that gets an ID and a page
        ''' field, tdDoc. Server code can therefore show, hide or restyle the whole cell, label
        ''' included.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltdDoc() As HtmlTableCell
            Dim ctrl As New HtmlTableCell("td")
            tdDoc = ctrl
            ctrl.ID = "tdDoc"
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("style", "")
            Dim docNo As HtmlInputText
            Dim parser As IParserAccessor = ctrl
            ' The label's for attribute names the input's id directly. It matches the rendered id
            ' because txtDocNo sits in no naming container: neither the form nor UpdatePanel1 is
            ' one.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                     " & vbCrLf & "                                            <label for=""txtDocNo"" class=""ShowFavorite"">" & vbCrLf & "                                                Doc #</label>" & vbCrLf & "                                            "))
            docNo = __BuildControltxtDocNo()
            parser.AddParsedSubObject(docNo)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        " & vbCrLf & "                                    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the reference date box. Its text comes from the client date picker or from
        ''' typing, with up to 30 characters accepted. Size 25 is only the display width.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtDate() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtDate = ctrl
            Dim attrs As IAttributeAccessor = ctrl
            ctrl.Size = 25
            attrs.SetAttribute("type", "text")
            attrs.SetAttribute("class", "Mandatory")
            ctrl.MaxLength = 30
            ctrl.ID = "txtDate"
            ' The picker is opened with format 'ddmmyyyy', so the date text is day first. Whatever
            ' reads txtDate has to parse it in that order.
            attrs.SetAttribute("onclick", "javascript:NewCal('txtDate','ddmmyyyy')")
            attrs.SetAttribute("autocomplete", "off")
            attrs.SetAttribute("placeholder", "Date of Transaction")
            attrs.SetAttribute("tabindex", "2")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the reference date cell: a label, then txtDate, then trailing whitespace. The
        ''' cell has no ID, so server code reaches only txtDate and not the cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As HtmlTableCell
            Dim ctrl As New HtmlTableCell("td")
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("style", "")
            Dim dateInput As HtmlInputText
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                     " & vbCrLf & "                                            <label for=""txtDate"" class=""ShowFavorite"">" & vbCrLf & "                                                Reference Date</label>" & vbCrLf & "                                            "))
            dateInput = __BuildControltxtDate()
            parser.AddParsedSubObject(dateInput)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                       " & vbCrLf & "                                    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the vendor name box as a TextBox web control rather than an HTML input. TabIndex
        ''' therefore goes through the control's property, and it renders as tabindex 3.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtVendor() As TextBox
            Dim ctrl As New TextBox()
            txtVendor = ctrl
            ' The stylesheet theme is applied right after creation and before the properties
            ' below, so values set here take precedence over the theme's.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtVendor"
            ctrl.TabIndex = 3
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("class", "Mandatory")
            ' MaxLength 30 for the vendor name here, while the vendor search box further down
            ' accepts up to 100 characters. A name found in a search may therefore be longer than
            ' this box allows.
            ctrl.MaxLength = 30
            attrs.SetAttribute("placeholder", "Vendor Name")
            attrs.SetAttribute("autocomplete", "off")
            Return ctrl
        End Function

        ''' <summary>
        ''' The first of two hidden fields placed next to txtVendor. No value is set here. It starts
        ''' empty and carries only what client script or server code puts into it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtVendorActiveList() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            txtVendorActiveList = ctrl
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "hidden")
            ctrl.ID = "txtVendorActiveList"
            Return ctrl
        End Function

        ''' <summary>
        ''' The second hidden field next to txtVendor. Like the first, it starts with no value in
        ''' the markup.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtVendorHideList() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            txtVendorHideList = ctrl
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "hidden")
            ctrl.ID = "txtVendorHideList"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the vendor cell. The children are added in this order: label, txtVendor, the
        ''' active list field, then the hide list field. The order matters only for layout, because
        ''' only txtVendor is visible.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As HtmlTableCell
            Dim ctrl As New HtmlTableCell("td")
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("style", "")
            Dim vendor As TextBox
            Dim activeList, hideList As HtmlInputHidden
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                       " & vbCrLf & "                                            <label for=""txtVendor"" class=""ShowFavorite"">" & vbCrLf & "                                                Vendor</label>" & vbCrLf & "                                            "))
            vendor = __BuildControltxtVendor()
            parser.AddParsedSubObject(vendor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            " & vbCrLf & "                                            "))
            activeList = __BuildControltxtVendorActiveList()
            parser.AddParsedSubObject(activeList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            hideList = __BuildControltxtVendorHideList()
            parser.AddParsedSubObject(hideList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                      " & vbCrLf & "                                    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the first option of the type list. The Text is what the user sees, and the Value
        ''' is what is posted and read back on the server.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As ListItem
            Dim item As New ListItem()
            ' The posted value is the single letter "I" or "R". Issue is listed first, so with
            ' nothing else selected the list posts "I".
            item.Value = "I"
            item.Text = "Issue"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control14() As ListItem
            ' Builds the second option, which posts "R".
            Dim item As New ListItem()
            item.Value = "R"
            item.Text = "Return"
            Return item
        End Function

        ''' <summary>
        ''' Adds the two options in order. Index 0 is "I" (Issue) and index 1 is "R" (Return). Code
        ''' that selects by index depends on this order.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control12(__ctrl As ListItemCollection)
            Dim issueItem As ListItem = __BuildControl__control13()
            __ctrl.Add(issueItem)
            Dim returnItem As ListItem = __BuildControl__control14()
            __ctrl.Add(returnItem)
        End Sub

        ''' <summary>
        ''' Builds the type list. The skin is applied first, then the class and tab index are set,
        ''' then the items are added.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlcmbType() As DropDownList
            Dim ctrl As New DropDownList()
            cmbType = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "cmbType"
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("class", "Mandatory")
            ctrl.TabIndex = 4
            ' Items are added while the tree is built, before view state tracking begins. They are
            ' created again on every request rather than restored from view state, so a postback
            ' does not add them twice.
            __BuildControl__control12(ctrl.Items)
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the type cell. Unlike the other three cells in the row, its label uses an inline
        ''' colour instead of the ShowFavorite class.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As HtmlTableCell
            Dim ctrl As New HtmlTableCell("td")
            Dim typeList As DropDownList
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        <label for=""cmbType"" style=""color: Black;"">" & vbCrLf & "                                            Type</label>" & vbCrLf & "                                        "))
            typeList = __BuildControlcmbType()
            parser.AddParsedSubObject(typeList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Adds the four cells of the first entry row in order: document number, date, vendor,
        ''' type. The remarks cell in DataEntryRow_2 spans exactly these four through ColSpan 4.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control8(__ctrl As HtmlTableCellCollection)
            Dim docCell As HtmlTableCell = __BuildControltdDoc()
            __ctrl.Add(docCell)
            Dim dateCell As HtmlTableCell = __BuildControl__control9()
            __ctrl.Add(dateCell)
            Dim vendorCell As HtmlTableCell = __BuildControl__control10()
            __ctrl.Add(vendorCell)
            Dim typeCell As HtmlTableCell = __BuildControl__control11()
            __ctrl.Add(typeCell)
        End Sub

        ''' <summary>
        ''' Builds the first entry row. The row has its own ID and page field, so server code can
        ''' hide the whole row at once.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlDataEntryRow_1() As HtmlTableRow
            Dim ctrl As New HtmlTableRow()
            DataEntryRow_1 = ctrl
            ctrl.ID = "DataEntryRow_1"
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("class", "TableHead2")
            ' The inline style uses !IMPORTANT, so this background wins over any rule coming from
            ' the TableHead2 class in the stylesheets.
            attrs.SetAttribute("style", "background-color: rgb(240,240,240) !IMPORTANT;")
            __BuildControl__control8(ctrl.Cells)
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the free-text remarks box. The browser limits it to 100 characters, and it is 5th
        ''' in the tab order after the type list.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtRemarks() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtRemarks = ctrl
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "text")
            ctrl.ID = "txtRemarks"
            attrs.SetAttribute("autocomplete", "off")
            attrs.SetAttribute("spellcheck", "false")
            attrs.SetAttribute("style", "width: 58%;")
            ctrl.MaxLength = 100
            attrs.SetAttribute("tabindex", "5")
            ctrl.Value = ""
            attrs.SetAttribute("placeholder", "Remarks")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the remarks cell. ColSpan 4 makes it as wide as the four cells of DataEntryRow_1
        ''' above it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As HtmlTableCell
            Dim ctrl As New HtmlTableCell("td")
            ctrl.ColSpan = 4
            Dim remarks As HtmlInputText
            Dim parser As IParserAccessor = ctrl
            ' The markup before txtRemarks comes from a resource slice instead of an inline
            ' literal. Its exact text lives only in the string resource.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(27836, 332, True))
            remarks = __BuildControltxtRemarks()
            parser.AddParsedSubObject(remarks)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                       " & vbCrLf & "                                    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' DataEntryRow_2 holds this one cell, so its Cells collection has exactly one entry.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control15(__ctrl As HtmlTableCellCollection)
            Dim remarksCell As HtmlTableCell = __BuildControl__control16()
            __ctrl.Add(remarksCell)
        End Sub

        ''' <summary>
        ''' Builds the second entry row with the same class and forced background as the first, so
        ''' the two rows look like one block.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlDataEntryRow_2() As HtmlTableRow
            Dim ctrl As New HtmlTableRow()
            DataEntryRow_2 = ctrl
            ctrl.ID = "DataEntryRow_2"
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("class", "TableHead2")
            attrs.SetAttribute("style", "background-color: rgb(240,240,240) !IMPORTANT;")
            __BuildControl__control15(ctrl.Cells)
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the search box for a document number. The 100px CSS width overrides the Size
        ''' attribute for layout. MaxLength 10 limits what can be typed.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtDocNoSearch() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtDocNoSearch = ctrl
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("style", "width: 100px")
            attrs.SetAttribute("type", "text")
            ctrl.Size = 10
            ctrl.ID = "txtDocNoSearch"
            attrs.SetAttribute("autofocus", "")
            ctrl.Value = ""
            ' NumbersOnly is a client function, and the page has to provide it. When it returns
            ' false, the browser cancels that keystroke. Only keystrokes pass through this check.
            attrs.SetAttribute("onkeypress", "return NumbersOnly(event);")
            attrs.SetAttribute("tabindex", "15")
            attrs.SetAttribute("placeholder", "Doc#")
            ctrl.MaxLength = 10
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the reference date filter for the search. The 150px style sets its width on
        ''' screen, and MaxLength 30 matches txtDate.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtDateSearch() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtDateSearch = ctrl
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("style", "width: 150px;")
            ctrl.Size = 15
            attrs.SetAttribute("type", "text")
            ctrl.MaxLength = 30
            ctrl.ID = "txtDateSearch"
            attrs.SetAttribute("tabindex", "16")
            attrs.SetAttribute("autocomplete", "off")
            ' The search date uses the same day-first 'ddmmyyyy' format as txtDate.
            attrs.SetAttribute("onclick", "javascript:NewCal('txtDateSearch','ddmmyyyy')")
            attrs.SetAttribute("placeholder", "Reference Date")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the entry date filter. It opens the same picker as the other date boxes, passing
        ''' its own id as the first argument.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtEntryDate() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtEntryDate = ctrl
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("style", "width: 100px;")
            ctrl.Size = 15
            attrs.SetAttribute("type", "text")
            ctrl.MaxLength = 30
            ctrl.ID = "txtEntryDate"
            attrs.SetAttribute("tabindex", "17")
            attrs.SetAttribute("autocomplete", "off")
            ' The entry date search uses the day-first format too.
            attrs.SetAttribute("onclick", "javascript:NewCal('txtEntryDate','ddmmyyyy')")
            attrs.SetAttribute("placeholder", "Entry Date")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the vendor name filter. MaxLength 100 is wider than the 30 allowed in txtVendor.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtVendorSearch() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtVendorSearch = ctrl
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "text")
            ctrl.ID = "txtVendorSearch"
            attrs.SetAttribute("autocomplete", "off")
            attrs.SetAttribute("spellcheck", "false")
            attrs.SetAttribute("tabindex", "18")
            attrs.SetAttribute("style", "width: 250px;")
            ctrl.MaxLength = 100
            ctrl.Value = ""
            attrs.SetAttribute("placeholder", "Vendor Name")
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden field paired with the vendor search box, mirroring txtVendorActiveList next to
        ''' txtVendor. It starts with no value.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtVendorActiveListSearch() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            txtVendorActiveListSearch = ctrl
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "hidden")
            ctrl.ID = "txtVendorActiveListSearch"
            Return ctrl
        End Function

        ''' <summary>
        ''' Second hidden field for the vendor search box. It starts empty, like its entry-row
        ''' counterpart.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtVendorHideListSearch() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            txtVendorHideListSearch = ctrl
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "hidden")
            ctrl.ID = "txtVendorHideListSearch"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the Search button. No Click handler is attached in this method, unlike
        ''' BTNforClear.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnSearch() As Button
            Dim ctrl As New Button()
            ' The control is assigned to the base-class field before its properties are set. If
            ' the code-behind declares the field WithEvents, its Handles clauses are attached at
            ' this assignment.
            btnSearch = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("Style", "margin-left: 5px; cursor: pointer")
            ctrl.ID = "btnSearch"
            ctrl.TabIndex = 19
            ' CssClass is set after the skin, so the NewButton class replaces any class the skin
            ' supplied.
            ctrl.CssClass = "NewButton"
            ctrl.Text = "Search"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the Close button of the search area. Its setup matches btnSearch, and it takes
        ''' tab index 20, the last in the page.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnClose() As Button
            Dim ctrl As New Button()
            btnClose = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("Style", "margin-left: 5px; cursor: pointer")
            ctrl.ID = "btnClose"
            ctrl.TabIndex = 20
            ctrl.CssClass = "NewButton"
            ctrl.Text = "Close"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds a hidden field with a fixed ID. No value is set here, so it posts only what
        ''' client script or server code puts into it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlTxtInit() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            TxtInit = ctrl
            ctrl.ID = "TxtInit"
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "hidden")
            attrs.SetAttribute("style", "width: 36px;")
            attrs.SetAttribute("siz", "10")
            ctrl.Name = "TxtInit"
            Return ctrl
        End Function

        ''' <summary>
        ''' Applies grdItemStyle to data rows. The skin is applied before this runs, so this class
        ''' is the final value.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control19(__ctrl As TableItemStyle)
            __ctrl.CssClass = "grdItemStyle"
        End Sub

        ''' <summary>
        ''' Applies grdHeader to the header row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control20(__ctrl As TableItemStyle)
            __ctrl.CssClass = "grdHeader"
        End Sub

        ''' <summary>
        ''' Sets how the pager looks. These settings apply only because AllowPaging is True on
        ''' grdList.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control21(__ctrl As PagerSettings)
            ' NumericFirstLast shows numbered page links plus First and Last. NextPageText and
            ' PreviousPageText only show in the next/previous pager modes.
            __ctrl.Mode = PagerButtons.NumericFirstLast
            __ctrl.FirstPageText = "First"
            __ctrl.NextPageText = "Next"
            __ctrl.PreviousPageText = "Prev."
            __ctrl.LastPageText = "Last"
        End Sub

        ''' <summary>
        ''' Applies the pgr class to the pager row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control22(__ctrl As TableItemStyle)
            __ctrl.CssClass = "pgr"
        End Sub

        ''' <summary>
        ''' Builds the edit image placed in each grid row. This method runs once per row when the
        ''' item template is instantiated, so every row gets its own button.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control26() As ImageButton
            Dim ctrl As New ImageButton()
            ' TemplateControl is this page, so the button resolves its relative image URL against
            ' the page even though it sits inside a grid row.
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ' Every row's button has the ID imgEdit1. Each GridViewRow is a naming container, so
            ' the rendered ids are still unique per row.
            ctrl.ID = "imgEdit1"
            ctrl.ImageUrl = "../img/Edit.png"
            ' The edit image is 12 by 12 pixels inside a column whose header is 24 pixels wide.
            ctrl.Width = New Unit(12, UnitType.Pixel)
            ctrl.ToolTip = "Edit"
            ctrl.Height = New Unit(12, UnitType.Pixel)
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("Style", "border: none;")
            ctrl.CommandName = "EditItem"
            ' The DataBinding handler is attached per instance. CommandArgument is therefore
            ' filled only when the row is data bound, not when it is restored from view state on a
            ' postback.
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control26
            Return ctrl
        End Function

        ''' <summary>
        ''' Runs once for each grid row's edit button during grdList.DataBind. It copies that row's
        ''' DocNo into the button.
        ''' </summary>
        Public Sub __DataBinding__control26(sender As Object, e As EventArgs)
            Dim target As ImageButton = CType(sender, ImageButton)
            ' For a grid cell, BindingContainer is the GridViewRow, which implements
            ' IDataItemContainer.
            Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
            ' CommandArgument carries the row's DocNo, so the grid's RowCommand for "EditItem"
            ' knows which document was chosen. DataBinder.Eval reads through the GridViewRow's
            ' DataItem and throws if there is no DocNo. A DBNull DocNo becomes an empty argument.
            target.CommandArgument = Convert.ToString(DataBinder.Eval(container, "DataItem.DocNo"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Item template body for the edit column: one ImageButton between two whitespace literals.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control25(__ctrl As Control)
            Dim editButton As ImageButton
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                        "))
            editButton = __BuildControl__control26()
            parser.AddParsedSubObject(editButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                    "))
        End Sub

        ''' <summary>
        ''' Fixes the edit column's header at 24 pixels.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control27(__ctrl As TableItemStyle)
            __ctrl.Width = New Unit(24, UnitType.Pixel)
        End Sub

        ''' <summary>
        ''' Aligns the edit button to the right within its cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control28(__ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Right
        End Sub

        ''' <summary>
        ''' Builds the edit column. The template is built through a builder delegate, so
        ''' __BuildControl__control25 runs once per grid row rather than once per page.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control24() As TemplateField
            Dim field As New TemplateField()
            ' The second argument, Nothing, means the template has no extract method. No two-way
            ' bound values are read back from the row through it.
            field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control25), Nothing)
            __BuildControl__control27(field.HeaderStyle)
            __BuildControl__control28(field.ItemStyle)
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control29() As BoundField
            Dim field As New BoundField()
            ' The DocNo column is held at 50 pixels. Text that does not fit wraps, because no
            ' wrapping setting is changed here.
            field.ItemStyle.Width = New Unit(50, UnitType.Pixel)
            ' Every DataField name has to exist in the data bound to grdList, or binding throws.
            ' The names are matched as they stand, e.g. "VENDORNAME" and "NoOFitems".
            field.DataField = "DocNo"
            field.HeaderText = "Doc#"
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Left
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            Return field
        End Function

        ''' <summary>
        ''' Vendor name column. BoundField encodes HTML by default, so markup inside a vendor name
        ''' is shown as text.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control30() As BoundField
            Dim field As New BoundField()
            field.DataField = "VENDORNAME"
            field.HeaderText = "Vendor Name"
            field.ItemStyle.Width = New Unit(100, UnitType.Pixel)
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Left
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            Return field
        End Function

        ''' <summary>
        ''' Count of uniform items per document. It is right-aligned like the other numeric columns.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control31() As BoundField
            Dim field As New BoundField()
            field.DataField = "NoOFitems"
            field.HeaderText = "No. of Uniform Items"
            field.ItemStyle.Width = New Unit(100, UnitType.Pixel)
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Right
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Right
            Return field
        End Function

        ''' <summary>
        ''' Issued quantity per document. It has no DataFormatString, so the value is shown using
        ''' its default text form.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control32() As BoundField
            Dim field As New BoundField()
            field.DataField = "IssuedQty"
            field.HeaderText = "No. of Uniforms Issued"
            field.ItemStyle.Width = New Unit(100, UnitType.Pixel)
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Right
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Right
            Return field
        End Function

        ''' <summary>
        ''' Returned quantity per document, set up like IssuedQty.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control33() As BoundField
            Dim field As New BoundField()
            field.DataField = "ReturnedQty"
            field.HeaderText = "No. of Uniforms Returned"
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Right
            field.ItemStyle.Width = New Unit(100, UnitType.Pixel)
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Right
            Return field
        End Function

        ''' <summary>
        ''' Amount to pay. With no DataFormatString, the number of decimals depends on the value
        ''' bound, not on this column.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control34() As BoundField
            Dim field As New BoundField()
            field.DataField = "RateToBePaid"
            field.HeaderText = "Amount to pay"
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Right
            field.ItemStyle.Width = New Unit(100, UnitType.Pixel)
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Right
            Return field
        End Function

        ''' <summary>
        ''' Amount eligible. It takes its width from the col class instead of a fixed pixel width,
        ''' and its header is aligned left although the value is an amount.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control35() As BoundField
            Dim field As New BoundField()
            field.DataField = "RateEligible"
            field.ItemStyle.CssClass = "col"
            field.HeaderText = "Amount Eligible"
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            Return field
        End Function

        ''' <summary>
        ''' Transaction type. Like RateEligible, its width comes from the col class.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control36() As BoundField
            Dim field As New BoundField()
            field.DataField = "TransType"
            field.ItemStyle.CssClass = "col"
            field.HeaderText = "Transaction Type"
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            Return field
        End Function

        ''' <summary>
        ''' Reference date column. With no DataFormatString, a date value is shown in the default
        ''' text form of the current culture, time part included if the value carries one.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control37() As BoundField
            Dim field As New BoundField()
            field.DataField = "ReferenceDate"
            field.ItemStyle.Width = New Unit(100, UnitType.Pixel)
            field.HeaderText = "Reference Date"
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            Return field
        End Function

        ''' <summary>
        ''' Entry date column, shown the same way as ReferenceDate.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control38() As BoundField
            Dim field As New BoundField()
            field.DataField = "EntryDate"
            field.ItemStyle.Width = New Unit(100, UnitType.Pixel)
            field.HeaderText = "Entry Date"
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            Return field
        End Function

        ''' <summary>
        ''' Adds the 11 grid columns. By cell index: 0 edit, 1 DocNo, 2 VENDORNAME, 3 NoOFitems, 4
        ''' IssuedQty, 5 ReturnedQty, 6 RateToBePaid, 7 RateEligible, 8 TransType, 9 ReferenceDate,
        ''' 10 EntryDate.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control23(__ctrl As DataControlFieldCollection)
            Dim editField As TemplateField = __BuildControl__control24()
            ' Columns are added left to right, and index 0 is the edit button column. Code that
            ' reads cells by position has to count it.
            __ctrl.Add(editField)
            Dim referenceDateField, entryDateField As BoundField
            Dim docNoField As BoundField = __BuildControl__control29()
            __ctrl.Add(docNoField)
            Dim vendorField As BoundField = __BuildControl__control30()
            __ctrl.Add(vendorField)
            Dim itemCountField As BoundField = __BuildControl__control31()
            __ctrl.Add(itemCountField)
            Dim issuedField As BoundField = __BuildControl__control32()
            __ctrl.Add(issuedField)
            Dim returnedField As BoundField = __BuildControl__control33()
            __ctrl.Add(returnedField)
            Dim amountToPayField As BoundField = __BuildControl__control34()
            __ctrl.Add(amountToPayField)
            Dim amountEligibleField As BoundField = __BuildControl__control35()
            __ctrl.Add(amountEligibleField)
            Dim transTypeField As BoundField = __BuildControl__control36()
            __ctrl.Add(transTypeField)
            referenceDateField = __BuildControl__control37()
            __ctrl.Add(referenceDateField)
            entryDateField = __BuildControl__control38()
            __ctrl.Add(entryDateField)
        End Sub

        ''' <summary>
        ''' Builds the result grid. When it is bound through DataSource rather than a data source
        ''' control, a pager click raises PageIndexChanging. That event has to be handled for the
        ''' page to change.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlgrdList() As GridView
            Dim ctrl As New GridView()
            grdList = ctrl
            ' Theme first, then the grid settings below, so these settings take precedence over
            ' the skin.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "grdList"
            ctrl.BorderStyle = BorderStyle.None
            ctrl.CellSpacing = 0
            ctrl.CellPadding = 4
            ctrl.AllowPaging = True
            ' With AutoGenerateColumns False, only the columns added in __BuildControl__control23
            ' appear, and any extra columns in the data are ignored. With PageSize 10 and paging
            ' on, page one shows rows 1 to 10, page two rows 11 to 20, and so on.
            ctrl.AutoGenerateColumns = False
            ctrl.CssClass = "grdDetails"
            ctrl.PageSize = 10
            ctrl.GridLines = GridLines.None
            ' The grid takes 98 percent of its container's width. The per-column pixel widths then
            ' share that space.
            ctrl.Width = New Unit(98, UnitType.Percentage)
            __BuildControl__control19(ctrl.RowStyle)
            __BuildControl__control20(ctrl.HeaderStyle)
            __BuildControl__control21(ctrl.PagerSettings)
            __BuildControl__control22(ctrl.PagerStyle)
            ' Columns are added last, after all style objects are configured. Each column's own
            ' ItemStyle and HeaderStyle then merge over the grid-wide row and header styles.
            __BuildControl__control23(ctrl.Columns)
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the single cell that holds the whole search area. In order, it contains the
        ''' filter inputs, their hidden lists, Search and Close, TxtInit, and then grdList between
        ''' two resource slices.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control18() As HtmlTableCell
            Dim ctrl As New HtmlTableCell("td")
            Dim docNoSearch As HtmlInputText
            Dim grid As GridView
            Dim dateSearch, entryDate, vendorSearch As HtmlInputText
            Dim vendorActiveList, vendorHideList As HtmlInputHidden
            Dim searchButton, closeButton As Button
            Dim init As HtmlInputHidden
            Dim parser As IParserAccessor = ctrl
            ' Slices around the search controls and grid are laid end to end: 28168 is 27836 plus
            ' 332, and this one runs 269 to 28437.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(28168, 269, True))
            docNoSearch = __BuildControltxtDocNoSearch()
            parser.AddParsedSubObject(docNoSearch)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            dateSearch = __BuildControltxtDateSearch()
            parser.AddParsedSubObject(dateSearch)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            entryDate = __BuildControltxtEntryDate()
            parser.AddParsedSubObject(entryDate)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            vendorSearch = __BuildControltxtVendorSearch()
            parser.AddParsedSubObject(vendorSearch)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            vendorActiveList = __BuildControltxtVendorActiveListSearch()
            parser.AddParsedSubObject(vendorActiveList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            vendorHideList = __BuildControltxtVendorHideListSearch()
            parser.AddParsedSubObject(vendorHideList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            searchButton = __BuildControlbtnSearch()
            parser.AddParsedSubObject(searchButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            closeButton = __BuildControlbtnClose()
            parser.AddParsedSubObject(closeButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            init = __BuildControlTxtInit()
            parser.AddParsedSubObject(init)
            ' This slice starts at 28437, runs 413 and ends at 28850, where the slice after
            ' grdList begins.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(28437, 413, True))
            grid = __BuildControlgrdList()
            parser.AddParsedSubObject(grid)
            ' This slice runs 296 from 28850 to 29146, where the repeater header slice starts.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(28850, 296, True))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control17(__ctrl As HtmlTableCellCollection)
            ' SearchROW has exactly this one cell, so the search area and the grid render inside
            ' one td.
            Dim searchCell As HtmlTableCell = __BuildControl__control18()
            __ctrl.Add(searchCell)
        End Sub

        ''' <summary>
        ''' Builds the search row as an HtmlTableRow, so it has to stay inside a table. The literal
        ''' after it in SummaryDiv closes that table.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlSearchROW() As HtmlTableRow
            Dim ctrl As New HtmlTableRow()
            SearchROW = ctrl
            ctrl.ID = "SearchROW"
            __BuildControl__control17(ctrl.Cells)
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden field placed at the top of divItemSelection, just before the repeater. It starts
        ''' with no value.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnMode() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnMode = ctrl
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "hidden")
            ctrl.ID = "hdnMode"
            Return ctrl
        End Function

        ''' <summary>
        ''' Header template of the repeater. All of it comes from one resource slice, so the table
        ''' start and column headings are edited only in the resource text.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control39(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' The header template is a single slice from 29146, running 2840 to 31986.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(29146, 2840, True))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control41() As DataBoundLiteralControl
            ' DataBoundLiteralControl(2, 1) holds two static strings and one bound slot, rendered
            ' as static 0, bound 0, static 1. Static 0 here opens the row and its first cell, so
            ' this control has to stay first in the item template.
            Dim ctrl As New DataBoundLiteralControl(2, 1)
            ' TemplateControl is this page, so the literal resolves anything it needs against the
            ' page even though it lives inside a RepeaterItem.
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                        <tr  style=""color:Black"">" & vbCrLf & "                                            <td align=""center"" style=""width:2%!important"">" & vbCrLf & "                                                ")
            ctrl.SetStaticString(1, vbCrLf & "                                                ")
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control41
            Return ctrl
        End Function

        ''' <summary>
        ''' Runs once per repeater item during binding. DataItem is read by late binding through its
        ''' default indexer. For a DataRowView, a column name matches regardless of case, so "SLno"
        ''' and "Slno" reach the same column.
        ''' </summary>
        Public Sub __DataBinding__control41(sender As Object, e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            ' For a repeater cell, BindingContainer is the RepeaterItem. Its DataItem is indexed
            ' by column name, so every name used in this template has to be a column of the bound
            ' rows.
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(container.DataItem("SLno"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Hidden copy of the serial number. Each RepeaterItem is a naming container, so every
        ''' row's hidSLno renders with its own id. FindControl("hidSLno") on an item returns that
        ''' item's copy.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control42() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "hidden")
            ctrl.ID = "hidSLno"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control42
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes the serial number into the hidden input during binding. On a later postback, the
        ''' posted form value replaces it.
        ''' </summary>
        Public Sub __DataBinding__control42(sender As Object, e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("SLno"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Literal for the item name. Its static string 0 closes the serial number cell and opens
        ''' the item name cell, so this control marks that cell boundary.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control43() As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(2, 1)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td align=""left"" style=""width:20%"">" & vbCrLf & "                                                ")
            ctrl.SetStaticString(1, vbCrLf & "                                                ")
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control43
            Return ctrl
        End Function

        ''' <summary>
        ''' Binds the item name text. A DBNull value becomes an empty string.
        ''' </summary>
        Public Sub __DataBinding__control43(sender As Object, e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(container.DataItem("ItemName"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Hidden copy of the item name, posted back with the row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control44() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "hidden")
            ctrl.ID = "hidItemName"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control44
            Return ctrl
        End Function

        Public Sub __DataBinding__control44(sender As Object, e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("ItemName"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Hidden item code. Unlike the name and quantities, the code has no visible text in the
        ''' row, so this input is its only copy in the markup.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control45() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "hidden")
            ctrl.ID = "hidItemCode"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control45
            Return ctrl
        End Function

        Public Sub __DataBinding__control45(sender As Object, e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("ItemCode"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Literal for the issued quantity. Static string 0 opens the cell with class IssueColumn,
        ''' the same class the footer's issued quantity cell uses.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control46() As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(2, 1)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td class=""IssueColumn"" style=""width:15%;text-align:center"" >" & vbCrLf & "                                                ")
            ctrl.SetStaticString(1, vbCrLf & "                                                ")
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control46
            Return ctrl
        End Function

        Public Sub __DataBinding__control46(sender As Object, e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(container.DataItem("IssuedQty"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Hidden copy of the issued quantity. Its value is the current-culture text of IssuedQty.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control47() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "hidden")
            ctrl.ID = "hidIssuedQty"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control47
            Return ctrl
        End Function

        Public Sub __DataBinding__control47(sender As Object, e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("IssuedQty"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Literal for the returned quantity, in the ReturnColumn cell, whose class matches the
        ''' footer's returned quantity cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control48() As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(2, 1)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td class=""ReturnColumn"" style=""width:15%;text-align:center"">" & vbCrLf & "                                                ")
            ctrl.SetStaticString(1, vbCrLf & "                                                ")
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control48
            Return ctrl
        End Function

        Public Sub __DataBinding__control48(sender As Object, e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(container.DataItem("ReturnedQty"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Hidden copy of the returned quantity.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control49() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "hidden")
            ctrl.ID = "hidReturnedQty"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control49
            Return ctrl
        End Function

        Public Sub __DataBinding__control49(sender As Object, e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("ReturnedQty"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Read-only wash indicator for one bound row. The skin is applied first, then the style
        ''' and disabled state.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control50() As CheckBox
            Dim ctrl As New CheckBox()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "chkWashRate"
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("Style", "color: Black; vertical-align: Middle;")
            ' The row checkbox is disabled, and browsers leave disabled fields out of the posted
            ' form. Its state therefore comes back only through hidForWashCheck, which holds the
            ' same flag as text.
            ctrl.Enabled = False
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control50
            Return ctrl
        End Function

        Public Sub __DataBinding__control50(sender As Object, e As EventArgs)
            Dim target As CheckBox = CType(sender, CheckBox)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Only a ForWash value equal to "N" clears the box. "Y", an empty string or any other
            ' text shows it ticked. The comparison is late-bound, so the data item is compared as
            ' an object against the string "N".
            target.Checked = CBool(IIf(container.DataItem("ForWash") = "N", False, True))
        End Sub

        ''' <summary>
        ''' Hidden text copy of the wash flag, written as "true" or "false".
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control51() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "hidden")
            ctrl.ID = "hidForWashCheck"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control51
            Return ctrl
        End Function

        Public Sub __DataBinding__control51(sender As Object, e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Holds the text "false" when ForWash is "N" and "true" for any other value. This
            ' mirrors the disabled wash checkbox so the flag is still posted back.
            target.Value = Convert.ToString(IIf(container.DataItem("ForWash") = "N", "false", "true"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Literal that writes the "Wash" label and then the bold wash rate. Static string 1 closes
        ''' the bold label.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control52() As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(2, 1)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                                <label for=""chkWashRate"" style=""color: black; font-weight: normal; " & vbCrLf & "                                                    vertical-align: Middle"">" & vbCrLf & "                                                    Wash</label><br />" & vbCrLf & "                                                <label style=""color: black; font-weight: bold; " & vbCrLf & "                                                    vertical-align: Middle"">" & vbCrLf & "                                                    ")
            ctrl.SetStaticString(1, "</label>" & vbCrLf & "                                                ")
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control52
            Return ctrl
        End Function

        Public Sub __DataBinding__control52(sender As Object, e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Rates and amounts are turned into text with the current culture, so the decimal
            ' separator follows it: 12.5 shows as "12.5" under en-US and as "12,5" under de-DE.
            ' The hidden copy uses the same conversion, so anything reading it back has to parse
            ' with the same culture. A null or DBNull value becomes an empty string.
            target.SetDataBoundString(0, Convert.ToString(container.DataItem("WashRate"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Hidden copy of the wash rate. It uses the same current-culture text as the visible
        ''' label.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control53() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "hidden")
            ctrl.ID = "hidWashRate"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control53
            Return ctrl
        End Function

        Public Sub __DataBinding__control53(sender As Object, e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("WashRate"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Read-only ironing indicator. It is bound from ForIron.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control54() As CheckBox
            Dim ctrl As New CheckBox()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "chkIronRate"
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("Style", "color: Black; vertical-align: Middle;")
            ' Disabled like the wash box, so the ironing flag reaches the server only through
            ' hidIronRateCheck.
            ctrl.Enabled = False
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control54
            Return ctrl
        End Function

        Public Sub __DataBinding__control54(sender As Object, e As EventArgs)
            Dim target As CheckBox = CType(sender, CheckBox)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Same rule as ForWash: only "N" clears the box, and every other ForIron value shows
            ' it ticked.
            target.Checked = CBool(IIf(container.DataItem("ForIron") = "N", False, True))
        End Sub

        ''' <summary>
        ''' Hidden text copy of the ironing flag.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control55() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "hidden")
            ctrl.ID = "hidIronRateCheck"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control55
            Return ctrl
        End Function

        Public Sub __DataBinding__control55(sender As Object, e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' "false" when ForIron is "N", otherwise "true", matching the checkbox above.
            target.Value = Convert.ToString(IIf(container.DataItem("ForIron") = "N", "false", "true"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Literal that writes a line break and then the bold ironing rate.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control56() As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(2, 1)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                                <br />" & vbCrLf & "                                                <label style=""color: black; font-weight: bold; " & vbCrLf & "                                                    vertical-align: Middle"">" & vbCrLf & "                                                    ")
            ctrl.SetStaticString(1, "</label>" & vbCrLf & "                                                ")
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control56
            Return ctrl
        End Function

        Public Sub __DataBinding__control56(sender As Object, e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(container.DataItem("IroningRate"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Hidden copy of the ironing rate.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control57() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "hidden")
            ctrl.ID = "hidIroningRate"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control57
            Return ctrl
        End Function

        ''' <summary>
        ''' Binds IroningRate. A DBNull value gives an empty value.
        ''' </summary>
        Public Sub __DataBinding__control57(sender As Object, e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("IroningRate"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Literal for the wash amount. Static string 0 closes the ironing cell and opens a
        ''' right-aligned 10 percent cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control58() As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(2, 1)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""text-align: right;width:10%"">" & vbCrLf & "                                                ")
            ctrl.SetStaticString(1, vbCrLf & "                                                ")
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control58
            Return ctrl
        End Function

        Public Sub __DataBinding__control58(sender As Object, e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(container.DataItem("WashAmount"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Hidden copy of the wash amount.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control59() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "hidden")
            ctrl.ID = "hidWashAmount"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control59
            Return ctrl
        End Function

        Public Sub __DataBinding__control59(sender As Object, e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("WashAmount"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Literal for the ironing amount, bound from the column IRONAMOUNT as that name stands.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control60() As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(2, 1)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""text-align: right;width:10%"" >" & vbCrLf & "                                                ")
            ctrl.SetStaticString(1, vbCrLf & "                                                ")
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control60
            Return ctrl
        End Function

        Public Sub __DataBinding__control60(sender As Object, e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(container.DataItem("IRONAMOUNT"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Hidden copy of the ironing amount, also bound from IRONAMOUNT.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control61() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "hidden")
            ctrl.ID = "hidIronAmount"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control61
            Return ctrl
        End Function

        Public Sub __DataBinding__control61(sender As Object, e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("IRONAMOUNT"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Literal for the row total, in its own right-aligned cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control62() As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(2, 1)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style="" text-align: right;width:10%"" >" & vbCrLf & "                                                ")
            ctrl.SetStaticString(1, vbCrLf & "                                                ")
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control62
            Return ctrl
        End Function

        ''' <summary>
        ''' Binds the total from the column named TOTALMOUNT. The bound rows must have a column with
        ''' exactly that name, or the lookup fails.
        ''' </summary>
        Public Sub __DataBinding__control62(sender As Object, e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(container.DataItem("TOTALMOUNT"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Hidden copy of the row total, bound from the same TOTALMOUNT column.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control63() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "hidden")
            ctrl.ID = "hidTotalAmount"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control63
            Return ctrl
        End Function

        Public Sub __DataBinding__control63(sender As Object, e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("TOTALMOUNT"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Row edit button. Clicking it raises the repeater's ItemCommand with CommandName
        ''' "EditRow" and the row's Slno as argument.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control64() As ImageButton
            Dim ctrl As New ImageButton()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "imgEdit"
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("Style", "padding: 2px")
            ctrl.CssClass = "NewButton"
            ctrl.ImageUrl = "../Img/Edit.png"
            ctrl.ToolTip = "Edit Row"
            ctrl.CommandName = "EditRow"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control64
            Return ctrl
        End Function

        Public Sub __DataBinding__control64(sender As Object, e As EventArgs)
            Dim target As ImageButton = CType(sender, ImageButton)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' CommandArgument carries the row's Slno, so the "EditRow" command can tell which line
            ' was clicked. A DBNull value gives an empty argument.
            target.CommandArgument = Convert.ToString(container.DataItem("Slno"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Row delete button. It raises ItemCommand with "DeleteRow". It sits in the last cell of
        ''' the row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control65() As ImageButton
            Dim ctrl As New ImageButton()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "imgDelete"
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("Style", "padding: 0px")
            ctrl.CssClass = "NewButton"
            ctrl.ImageUrl = "../Img/boxclose.png"
            ctrl.ToolTip = "Delete Row"
            ctrl.CommandName = "DeleteRow"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control65
            Return ctrl
        End Function

        Public Sub __DataBinding__control65(sender As Object, e As EventArgs)
            Dim target As ImageButton = CType(sender, ImageButton)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' The delete button carries the same Slno key as the edit button on this row.
            target.CommandArgument = Convert.ToString(container.DataItem("Slno"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds one item row of rptItemSelection. Each shown value appears twice: once as literal
        ''' text, which is never posted, and once in a hidden input, which is. This covers the
        ''' serial number, item name, quantities, rates and amounts, so a row's data can be read
        ''' back on postback. The literals carry the &lt;td&gt; boundaries, so the order of the
        ''' AddParsedSubObject calls is the order of the cells. Moving a control moves it into
        ''' another cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control40(__ctrl As Control)
            ' The serial number literal is created before the other variables are declared. It is
            ' added first, because its static string 0 opens the row and its first cell.
            Dim slNoLiteral As DataBoundLiteralControl = __BuildControl__control41()
            Dim washCheck As CheckBox
            Dim washCheckHidden As HtmlInputHidden
            Dim washRateLiteral As DataBoundLiteralControl
            Dim washRateHidden As HtmlInputHidden
            Dim ironCheck As CheckBox
            Dim ironCheckHidden As HtmlInputHidden
            Dim ironRateLiteral As DataBoundLiteralControl
            Dim ironRateHidden As HtmlInputHidden
            Dim washAmountLiteral As DataBoundLiteralControl
            Dim washAmountHidden, slNoHidden As HtmlInputHidden
            Dim ironAmountLiteral As DataBoundLiteralControl
            Dim ironAmountHidden As HtmlInputHidden
            Dim totalAmountLiteral As DataBoundLiteralControl
            Dim totalAmountHidden As HtmlInputHidden
            Dim editButton, deleteButton As ImageButton
            Dim itemNameLiteral As DataBoundLiteralControl
            Dim itemNameHidden, itemCodeHidden As HtmlInputHidden
            Dim issuedLiteral As DataBoundLiteralControl
            Dim issuedHidden As HtmlInputHidden
            Dim returnedLiteral As DataBoundLiteralControl
            Dim returnedHidden As HtmlInputHidden
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(slNoLiteral)
            slNoHidden = __BuildControl__control42()
            parser.AddParsedSubObject(slNoHidden)
            itemNameLiteral = __BuildControl__control43()
            parser.AddParsedSubObject(itemNameLiteral)
            itemNameHidden = __BuildControl__control44()
            parser.AddParsedSubObject(itemNameHidden)
            ' Whitespace between the item name hidden input and the item code hidden input. Both
            ' stay inside the item name cell.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            itemCodeHidden = __BuildControl__control45()
            parser.AddParsedSubObject(itemCodeHidden)
            issuedLiteral = __BuildControl__control46()
            parser.AddParsedSubObject(issuedLiteral)
            issuedHidden = __BuildControl__control47()
            parser.AddParsedSubObject(issuedHidden)
            returnedLiteral = __BuildControl__control48()
            parser.AddParsedSubObject(returnedLiteral)
            returnedHidden = __BuildControl__control49()
            parser.AddParsedSubObject(returnedHidden)
            ' Closes the returned quantity cell and opens the wash cell. The wash checkbox, its
            ' hidden flag, the rate literal and the rate hidden input all belong to this cell.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td  style=""text-align:right;width:15%"">" & vbCrLf & "                                                "))
            washCheck = __BuildControl__control50()
            parser.AddParsedSubObject(washCheck)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            washCheckHidden = __BuildControl__control51()
            parser.AddParsedSubObject(washCheckHidden)
            washRateLiteral = __BuildControl__control52()
            parser.AddParsedSubObject(washRateLiteral)
            washRateHidden = __BuildControl__control53()
            parser.AddParsedSubObject(washRateHidden)
            ' Closes the wash cell and opens the ironing cell. Everything added from here up to
            ' the wash amount literal renders in the ironing cell.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""text-align:right;width:10%"">" & vbCrLf & "                                                "))
            ironCheck = __BuildControl__control54()
            parser.AddParsedSubObject(ironCheck)
            ' The iron cell's slice between the checkbox and its hidden input starts at 31986,
            ' which is 29146 plus the header template's 2840. It runs 330, ending at 32316 where
            ' the footer's slice begins.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(31986, 330, True))
            ironCheckHidden = __BuildControl__control55()
            parser.AddParsedSubObject(ironCheckHidden)
            ironRateLiteral = __BuildControl__control56()
            parser.AddParsedSubObject(ironRateLiteral)
            ironRateHidden = __BuildControl__control57()
            parser.AddParsedSubObject(ironRateHidden)
            ' From here on, each DataBoundLiteralControl's static string 0 closes the previous
            ' cell. Wash amount, ironing amount and total each open their own cell this way.
            washAmountLiteral = __BuildControl__control58()
            parser.AddParsedSubObject(washAmountLiteral)
            washAmountHidden = __BuildControl__control59()
            parser.AddParsedSubObject(washAmountHidden)
            ironAmountLiteral = __BuildControl__control60()
            parser.AddParsedSubObject(ironAmountLiteral)
            ironAmountHidden = __BuildControl__control61()
            parser.AddParsedSubObject(ironAmountHidden)
            totalAmountLiteral = __BuildControl__control62()
            parser.AddParsedSubObject(totalAmountLiteral)
            totalAmountHidden = __BuildControl__control63()
            parser.AddParsedSubObject(totalAmountHidden)
            ' Closes the total cell and opens the narrow cell for the edit button.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td  style=""width:3%"">" & vbCrLf & "                                                "))
            editButton = __BuildControl__control64()
            parser.AddParsedSubObject(editButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td >" & vbCrLf & "                                                "))
            deleteButton = __BuildControl__control65()
            parser.AddParsedSubObject(deleteButton)
            ' Closes the delete cell and the row. Each item therefore renders as one complete tr,
            ' nested in the table opened by the header template.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                        </tr>" & vbCrLf & "                                    "))
        End Sub

        ''' <summary>
        ''' Entry box for the item name in the footer row. It is a TextBox, so its text is restored
        ''' from the posted form on each postback.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control67() As TextBox
            Dim ctrl As New TextBox()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("class", "Mandatory")
            ctrl.ID = "txtITEMS"
            ' HeaderStyle-HorizontalAlign is set here as a raw attribute. It is written into the
            ' rendered markup as given and does not change any header style.
            attrs.SetAttribute("HeaderStyle-HorizontalAlign", "left")
            attrs.SetAttribute("autocomplete", "off")
            ctrl.TabIndex = 6
            attrs.SetAttribute("spellcheck", "false")
            attrs.SetAttribute("placeholder", "Item Name")
            attrs.SetAttribute("Style", "text-align: left;width:80%" & vbCrLf & "                                                   ")
            ' ValidAlphabet is a client function, and the page has to provide it. A false result
            ' cancels that keystroke.
            attrs.SetAttribute("onkeypress", "return ValidAlphabet(event);")
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden field paired with txtITEMS. It starts with no value.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control68() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "hidden")
            ctrl.ID = "txtITEMactiveList"
            Return ctrl
        End Function

        ''' <summary>
        ''' Second hidden field paired with txtITEMS. It starts empty.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control69() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "hidden")
            ctrl.ID = "txtITEMhideList"
            Return ctrl
        End Function

        ''' <summary>
        ''' Entry box for the issued quantity. Keystrokes go through NumbersOnly, and up to 10
        ''' characters are accepted.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control70() As TextBox
            Dim ctrl As New TextBox()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtIssuedQTY"
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("HeaderStyle-HorizontalAlign", "right")
            attrs.SetAttribute("class", "two-digits")
            ctrl.TabIndex = 7
            attrs.SetAttribute("placeholder", "Issued QTY")
            attrs.SetAttribute("Style", "text-align: center; width:80%")
            attrs.SetAttribute("AutoComplete", "Off")
            ctrl.MaxLength = 10
            attrs.SetAttribute("onkeypress", "return NumbersOnly(event);")
            Return ctrl
        End Function

        ''' <summary>
        ''' Entry box for the returned quantity, set up like the issued quantity box. Both share tab
        ''' index 7.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control71() As TextBox
            Dim ctrl As New TextBox()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtReturnedQty"
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("HeaderStyle-HorizontalAlign", "right")
            attrs.SetAttribute("class", "two-digits")
            ctrl.TabIndex = 7
            attrs.SetAttribute("placeholder", "Returned Qty")
            attrs.SetAttribute("Style", "text-align: center ;width:80%")
            attrs.SetAttribute("AutoComplete", "Off")
            ctrl.MaxLength = 10
            attrs.SetAttribute("onkeypress", "return NumbersOnly(event);")
            Return ctrl
        End Function

        ''' <summary>
        ''' Wash option for the new row. Unlike chkWashRate in the item rows, this box is enabled,
        ''' so its state is posted directly.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control72() As CheckBox
            Dim ctrl As New CheckBox()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "chkWash"
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("HeaderStyle-HorizontalAlign", "right")
            attrs.SetAttribute("class", "two-digits")
            ctrl.TabIndex = 8
            attrs.SetAttribute("Style", "text-align: right;")
            ' The wash box starts ticked on every newly built entry row.
            ctrl.Checked = True
            Return ctrl
        End Function

        ''' <summary>
        ''' Shows the wash rate for the item being entered. Server code or client script fills it,
        ''' since the user cannot type into it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control73() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            ctrl.TemplateControl = Me
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "text")
            ctrl.MaxLength = 10
            ctrl.ID = "txtWashingRate"
            attrs.SetAttribute("class", "two-digits")
            attrs.SetAttribute("tabindex", "16")
            attrs.SetAttribute("autocomplete", "off")
            ' readonly rather than disabled, so the user cannot type here but the browser still
            ' posts whatever value the field holds. The other rate and amount fields in this
            ' footer follow the same rule.
            attrs.SetAttribute("readonly", "true")
            attrs.SetAttribute("style", "border: 0px; text-align: right;width:80%")
            Return ctrl
        End Function

        ''' <summary>
        ''' Ironing option for the new row. It is enabled and ticked when built, like chkWash.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control74() As CheckBox
            Dim ctrl As New CheckBox()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "chkIron"
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("HeaderStyle-HorizontalAlign", "right")
            attrs.SetAttribute("class", "two-digits")
            ctrl.TabIndex = 9
            attrs.SetAttribute("Style", "text-align: right;")
            ' The ironing box also starts ticked on every newly built entry row.
            ctrl.Checked = True
            Return ctrl
        End Function

        ''' <summary>
        ''' Read-only ironing rate for the entry row. It is posted with the form, like the wash
        ''' rate.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control75() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            ctrl.TemplateControl = Me
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "text")
            ctrl.MaxLength = 10
            ctrl.ID = "txtIroningRate"
            attrs.SetAttribute("class", "two-digits")
            attrs.SetAttribute("tabindex", "16")
            attrs.SetAttribute("autocomplete", "off")
            attrs.SetAttribute("readonly", "true")
            attrs.SetAttribute("style", "border: 0px; text-align: right; width:80%")
            Return ctrl
        End Function

        ''' <summary>
        ''' Read-only wash amount for the entry row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control76() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            ctrl.TemplateControl = Me
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "text")
            ctrl.MaxLength = 10
            ctrl.ID = "txtWashAmt"
            attrs.SetAttribute("class", "two-digits")
            attrs.SetAttribute("tabindex", "16")
            attrs.SetAttribute("autocomplete", "off")
            attrs.SetAttribute("readonly", "true")
            attrs.SetAttribute("style", "border: 0px; text-align: right; width:80%")
            Return ctrl
        End Function

        ''' <summary>
        ''' Read-only ironing amount for the entry row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control77() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            ctrl.TemplateControl = Me
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "text")
            ctrl.MaxLength = 10
            ctrl.ID = "txtIronAmt"
            attrs.SetAttribute("class", "two-digits")
            attrs.SetAttribute("tabindex", "16")
            attrs.SetAttribute("autocomplete", "off")
            attrs.SetAttribute("readonly", "true")
            attrs.SetAttribute("style", "border: 0px; text-align: right; width:80%")
            Return ctrl
        End Function

        ''' <summary>
        ''' Read-only total for the entry row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control78() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            ctrl.TemplateControl = Me
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "text")
            ctrl.MaxLength = 10
            ctrl.ID = "txtTotalAmt"
            attrs.SetAttribute("class", "two-digits")
            attrs.SetAttribute("tabindex", "16")
            attrs.SetAttribute("autocomplete", "off")
            attrs.SetAttribute("readonly", "true")
            attrs.SetAttribute("style", "border: 0px; text-align: right; width:80%")
            Return ctrl
        End Function

        ''' <summary>
        ''' Add button for the footer entry row. It shares tab index 9 with chkIron, so document
        ''' order decides which one receives focus first.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control79() As ImageButton
            Dim ctrl As New ImageButton()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ImageUrl = "../Img/OK.png"
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("Style", "padding: 3px")
            ' Clicking raises ItemCommand on rptItemSelection with CommandName "AddRow". Renaming
            ' it changes what ItemCommand has to match. The same holds for "EditRow", "DeleteRow"
            ' and "clearBaseRow".
            ctrl.CommandName = "AddRow"
            ctrl.TabIndex = 9
            ctrl.CssClass = "NewButton"
            ctrl.ID = "imgAdd"
            ctrl.ToolTip = "Add Item"
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden serial number in the footer. It starts empty. It is the footer's counterpart to
        ''' hidSLno in the item rows.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control80() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "hidden")
            ctrl.ID = "hidFootItemSlno"
            Return ctrl
        End Function

        ''' <summary>
        ''' Clear button for the entry row. Its alt text, title and class are set as raw attributes
        ''' rather than through the ImageButton properties, and they render exactly as given.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control81() As ImageButton
            Dim ctrl As New ImageButton()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("src", "../img/boxclose.png")
            ctrl.ID = "imgClear"
            attrs.SetAttribute("alt", "clear")
            ctrl.TabIndex = 10
            attrs.SetAttribute("title", "Clear")
            ctrl.CommandName = "clearBaseRow"
            attrs.SetAttribute("class", "NewButton")
            attrs.SetAttribute("Style", "padding: 0px;" & vbCrLf & "                                                    cursor: pointer;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Footer template that builds the entry row. Each literal between controls closes one cell
        ''' and opens the next, so the call order fixes which cell each input lands in. The cells
        ''' line up with the item rows above.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control66(__ctrl As Control)
            Dim items As TextBox
            Dim washAmt, ironAmt, totalAmt As HtmlInputText
            Dim addButton As ImageButton
            Dim footItemSlno As HtmlInputHidden
            Dim clearButton As ImageButton
            Dim itemActiveList, itemHideList As HtmlInputHidden
            Dim issuedQty, returnedQty As TextBox
            Dim washCheck As CheckBox
            Dim washingRate As HtmlInputText
            Dim ironCheck As CheckBox
            Dim ironingRate As HtmlInputText
            Dim parser As IParserAccessor = __ctrl
            ' This slice starts at 32316 and runs 388, so it ends at 32704, where the SummaryDiv
            ' slice begins.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(32316, 388, True))
            items = __BuildControl__control67()
            parser.AddParsedSubObject(items)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            itemActiveList = __BuildControl__control68()
            parser.AddParsedSubObject(itemActiveList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            itemHideList = __BuildControl__control69()
            parser.AddParsedSubObject(itemHideList)
            ' Closes the item name cell and opens the issued quantity cell with class IssueColumn,
            ' matching the class used in the item rows.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td  class=""IssueColumn"" style=""text-align: center;width:15%"">" & vbCrLf & "                                                "))
            issuedQty = __BuildControl__control70()
            parser.AddParsedSubObject(issuedQty)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td  class=""ReturnColumn""  style=""width:15%;text-align:center"">" & vbCrLf & "                                                "))
            returnedQty = __BuildControl__control71()
            parser.AddParsedSubObject(returnedQty)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td   style=""text-align:right;width:15%"">" & vbCrLf & "                                                "))
            washCheck = __BuildControl__control72()
            parser.AddParsedSubObject(washCheck)
            ' The word "Wash" and a line break sit between chkWash and the rate field, so the rate
            ' shows below the checkbox.
            parser.AddParsedSubObject(New LiteralControl("Wash<br />" & vbCrLf & "                                                "))
            washingRate = __BuildControl__control73()
            parser.AddParsedSubObject(washingRate)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td  style=""text-align:right;width:10%"">" & vbCrLf & "                                                "))
            ironCheck = __BuildControl__control74()
            parser.AddParsedSubObject(ironCheck)
            ' Likewise "Ironing" and a line break go between chkIron and the ironing rate.
            parser.AddParsedSubObject(New LiteralControl("Ironing<br />" & vbCrLf & "                                                "))
            ironingRate = __BuildControl__control75()
            parser.AddParsedSubObject(ironingRate)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td   style=""text-align: right;width:15%"">" & vbCrLf & "                                                "))
            washAmt = __BuildControl__control76()
            parser.AddParsedSubObject(washAmt)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td  style=""text-align: right;width:10%"">" & vbCrLf & "                                                "))
            ironAmt = __BuildControl__control77()
            parser.AddParsedSubObject(ironAmt)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td   style=""text-align: right;width:10%"">" & vbCrLf & "                                                "))
            totalAmt = __BuildControl__control78()
            parser.AddParsedSubObject(totalAmt)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width:3%"">" & vbCrLf & "                                                "))
            addButton = __BuildControl__control79()
            parser.AddParsedSubObject(addButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td  >" & vbCrLf & "                                                "))
            footItemSlno = __BuildControl__control80()
            parser.AddParsedSubObject(footItemSlno)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            clearButton = __BuildControl__control81()
            parser.AddParsedSubObject(clearButton)
            ' Closes the tbody and the table. No opening tag for them appears in the item
            ' template, so header, item rows and this footer render as one table and have to be
            ' changed together.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                        </tr>" & vbCrLf & "                                        </tbody>" & vbCrLf & "                                        </table>" & vbCrLf & "                                    "))
        End Sub

        ''' <summary>
        ''' Builds the item repeater from three template builders. Each template's method runs per
        ''' instance: header once, item once per bound row, footer once.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlrptItemSelection() As Repeater
            Dim ctrl As New Repeater()
            rptItemSelection = ctrl
            ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control39))
            ' Header, item and footer templates are created only when the repeater is bound or
            ' restored from view state. Once bound, the footer entry row appears even for an empty
            ' list.
            ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control40))
            ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control66))
            ctrl.ID = "rptItemSelection"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the repeater's outer div. hdnMode is placed before rptItemSelection, inside the
        ''' inner divItemSelection div opened by the first literal.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivRepeater() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            divRepeater = ctrl
            ctrl.ID = "divRepeater"
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("style", "height: 100%;")
            Dim mode As HtmlInputHidden
            Dim itemRepeater As Repeater
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                   " & vbCrLf & "                            <div id=""divItemSelection"" class=""LGBorder LGShadow"" style=""" & vbCrLf & "                                margin-top: 1px;padding:5px"">" & vbCrLf & "                                "))
            mode = __BuildControlhdnMode()
            parser.AddParsedSubObject(mode)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            itemRepeater = __BuildControlrptItemSelection()
            parser.AddParsedSubObject(itemRepeater)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </div>" & vbCrLf & "                      " & vbCrLf & "                "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the main content block inside UpdatePanel1. In order: the progress indicator,
        ''' both entry rows, the search row with its grid, and then the item repeater.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlSummaryDiv() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            SummaryDiv = ctrl
            ' TemplateControl is set to this page because SummaryDiv is created inside the
            ' UpdatePanel's content template.
            ctrl.TemplateControl = Me
            ctrl.ID = "SummaryDiv"
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("style", "width: 100%; padding: 1px !important;box-sizing:border-box;margin-top:36px")
            Dim progress As UpdateProgress
            Dim entryRow1, entryRow2, searchRow As HtmlTableRow
            Dim repeaterDiv As HtmlGenericControl
            Dim parser As IParserAccessor = ctrl
            ' This slice starts at 32704, right after the footer slice (32316 plus 388), and runs
            ' 643 to 33347. Tables it opens are closed by the literal after SearchROW.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(32704, 643, True))
            progress = __BuildControlUpdateProgess1()
            parser.AddParsedSubObject(progress)
            ' This slice sits between the progress indicator and the first entry row. It has to
            ' open the table that DataEntryRow_1, DataEntryRow_2 and SearchROW render into.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(33347, 390, True))
            entryRow1 = __BuildControlDataEntryRow_1()
            parser.AddParsedSubObject(entryRow1)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            entryRow2 = __BuildControlDataEntryRow_2()
            parser.AddParsedSubObject(entryRow2)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            searchRow = __BuildControlSearchROW()
            parser.AddParsedSubObject(searchRow)
            ' Closes the table and the divs opened in the slices above. Everything added between
            ' them has to stay table rows.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </table>" & vbCrLf & "                      " & vbCrLf & "                    </div>" & vbCrLf & "                </div>" & vbCrLf & "                "))
            repeaterDiv = __BuildControldivRepeater()
            parser.AddParsedSubObject(repeaterDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "             " & vbCrLf & "                "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Content template body for UpdatePanel1. It holds only SummaryDiv, surrounded by
        ''' whitespace.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control6(__ctrl As Control)
            Dim summary As HtmlGenericControl
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            summary = __BuildControlSummaryDiv()
            parser.AddParsedSubObject(summary)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        End Sub

        ''' <summary>
        ''' Each trigger names a control by ID and the event to listen for. The named control must
        ''' be found when the panel registers its triggers, or the page fails at that point.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control83() As AsyncPostBackTrigger
            Dim trigger As New AsyncPostBackTrigger()
            ' These triggers cover the bottom buttons and BTNforClear, which sit outside
            ' UpdatePanel1. They make those clicks post back asynchronously and refresh only the
            ' panel's content. ControlID has to match each button's ID exactly.
            trigger.ControlID = "cmdSave"
            trigger.EventName = "Click"
            Return trigger
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control84() As AsyncPostBackTrigger
            Dim trigger As New AsyncPostBackTrigger()
            trigger.ControlID = "cmdCancel"
            trigger.EventName = "Click"
            Return trigger
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control85() As AsyncPostBackTrigger
            Dim trigger As New AsyncPostBackTrigger()
            trigger.ControlID = "cmdClear"
            trigger.EventName = "Click"
            Return trigger
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control86() As AsyncPostBackTrigger
            Dim trigger As New AsyncPostBackTrigger()
            trigger.ControlID = "cmdClose"
            trigger.EventName = "Click"
            Return trigger
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control87() As AsyncPostBackTrigger
            Dim trigger As New AsyncPostBackTrigger()
            trigger.ControlID = "BTNforClear"
            trigger.EventName = "Click"
            Return trigger
        End Function

        ''' <summary>
        ''' Adds the five triggers: Save, Cancel, Clear, Close and BTNforClear. btnPrint has no
        ''' trigger, so its click performs a full postback.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control82(__ctrl As UpdatePanelTriggerCollection)
            Dim saveTrigger As AsyncPostBackTrigger = __BuildControl__control83()
            __ctrl.Add(saveTrigger)
            Dim cancelTrigger As AsyncPostBackTrigger = __BuildControl__control84()
            __ctrl.Add(cancelTrigger)
            Dim clearTrigger As AsyncPostBackTrigger = __BuildControl__control85()
            __ctrl.Add(clearTrigger)
            Dim closeTrigger As AsyncPostBackTrigger = __BuildControl__control86()
            __ctrl.Add(closeTrigger)
            Dim hiddenClearTrigger As AsyncPostBackTrigger = __BuildControl__control87()
            __ctrl.Add(hiddenClearTrigger)
        End Sub

        ''' <summary>
        ''' Builds the update panel. Its UpdateMode keeps the default, Always, so every asynchronous
        ''' postback on the page refreshes its whole content.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As UpdatePanel
            Dim ctrl As New UpdatePanel()
            UpdatePanel1 = ctrl
            ' Everything in SummaryDiv, including the grid and the item repeater, is built from
            ' this template. This is the part refreshed by asynchronous postbacks.
            ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control6))
            ctrl.ID = "UpdatePanel1"
            __BuildControl__control82(ctrl.Triggers)
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the message label: green 12 point text, hidden, with empty text. Server code has
        ''' to set Visible True for the message to appear.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlLBLmsg() As Label
            Dim ctrl As New Label()
            LBLmsg = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LBLmsg"
            ctrl.Visible = False
            ctrl.ForeColor = System.Drawing.Color.Green
            ctrl.Font.Size = New FontUnit(New Unit(12, UnitType.Point))
            ctrl.Text = ""
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the hidden button that client script can click to trigger a clear through an
        ''' asynchronous postback.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlBTNforClear() As Button
            Dim ctrl As New Button()
            BTNforClear = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BTNforClear"
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("Style", "visibility: hidden;")
            ' UseSubmitBehavior False renders a plain button that posts back through script
            ' instead of submitting the form. visibility: hidden keeps it rendered and in the
            ' layout, unlike Visible False, so client code can still find it.
            ctrl.UseSubmitBehavior = False
            ctrl.Text = "Button"
            ' The Click handler is attached here by name. That matters because automatic wiring is
            ' off for this page.
            AddHandler ctrl.Click, AddressOf BTNforClear_Click
            Return ctrl
        End Function

        ''' <summary>
        ''' Plain HTML button with type button and display:none. No server event is attached here,
        ''' so a click does nothing on the server unless a handler is hooked elsewhere.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnClr() As HtmlInputButton
            Dim ctrl As New HtmlInputButton()
            btnClr = ctrl
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "button")
            ctrl.ID = "btnClr"
            attrs.SetAttribute("style", "display:none;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the Save button. UseSubmitBehavior keeps its default, True, so it renders as a
        ''' real submit input. Its ClientID is also written into the head by __RenderHead1.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlcmdSave() As Button
            Dim ctrl As New Button()
            cmdSave = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "cmdSave"
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("Style", "width: 100px; cursor: pointer;;height:30px")
            ctrl.TabIndex = 11
            ctrl.Text = "Save [Alt+S]"
            ctrl.CssClass = "NewButton"
            attrs.SetAttribute("acesskey", "s")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the Cancel button, second in the bottom bar with tab index 12.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlcmdCancel() As Button
            Dim ctrl As New Button()
            cmdCancel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "cmdCancel"
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("Style", "width: 100px; cursor: pointer;height:30px")
            ctrl.Text = "Cancel [Alt+L]"
            ctrl.CssClass = "NewButton"
            ' Cancel, Clear, Print and Close post back through script. Among the bottom buttons,
            ' only cmdSave keeps normal submit behaviour.
            ctrl.UseSubmitBehavior = False
            ctrl.TabIndex = 12
            attrs.SetAttribute("acesskey", "l")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the Clear button, which posts back through script.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlcmdClear() As Button
            Dim ctrl As New Button()
            cmdClear = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "cmdClear"
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("Style", "width: 100px; cursor: pointer;height:30px")
            ctrl.TabIndex = 13
            ctrl.Text = "Clear"
            ctrl.CssClass = "NewButton"
            ctrl.UseSubmitBehavior = False
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the Print button. It has no asynchronous trigger on UpdatePanel1.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnPrint() As Button
            Dim ctrl As New Button()
            btnPrint = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnPrint"
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("Style", "width: 100px; cursor: pointer;height:30px")
            ' Visible False means the print button is not rendered at all. No client code can
            ' reach it until server code makes it visible.
            ctrl.Visible = False
            ctrl.TabIndex = 14
            ctrl.Text = "Print [Alt+P]"
            ctrl.CssClass = "NewButton"
            ctrl.UseSubmitBehavior = False
            attrs.SetAttribute("acesskey", "p")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the Close button of the bottom bar. Its trigger makes the click an asynchronous
        ''' postback.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlcmdClose() As Button
            Dim ctrl As New Button()
            cmdClose = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "cmdClose"
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("Style", "width: 100px; cursor: pointer;height:30px")
            ctrl.Text = "Close [Alt+O]"
            ctrl.TabIndex = 15
            ctrl.CssClass = "NewButton"
            ctrl.UseSubmitBehavior = False
            attrs.SetAttribute("acesskey", "o")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the bottom bar, fixed to the bottom edge of the window. The buttons sit in a
        ''' single-cell table in the order Save, Cancel, Clear, Print, Close.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlDivBottomSave() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            DivBottomSave = ctrl
            ctrl.ID = "DivBottomSave"
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("class", "LGBorder LGShadow")
            ' With box-sizing border-box, the 48 pixel height includes the 10 pixel padding. The
            ' bottom offset of -4px pushes the bar slightly below the window edge.
            attrs.SetAttribute("style", "position: fixed; bottom: -4px; background-color: #f1f1f1; width: 100%; height: 48px; padding: 10px; text-align: right; box-sizing: border-box;")
            Dim saveButton, cancelButton, clearButton, printButton, closeButton As Button
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <table  style=""height: 100%;width:100%"">" & vbCrLf & "                        <tr>" & vbCrLf & "                            <td>" & vbCrLf & "                             "))
            saveButton = __BuildControlcmdSave()
            parser.AddParsedSubObject(saveButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            cancelButton = __BuildControlcmdCancel()
            parser.AddParsedSubObject(cancelButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                               " & vbCrLf & "                                "))
            clearButton = __BuildControlcmdClear()
            parser.AddParsedSubObject(clearButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            printButton = __BuildControlbtnPrint()
            parser.AddParsedSubObject(printButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            closeButton = __BuildControlcmdClose()
            parser.AddParsedSubObject(closeButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    " & vbCrLf & "                            </td>" & vbCrLf & "                        </tr>" & vbCrLf & "                    </table>" & vbCrLf & "                "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden field placed just before the cancellation block. It starts with no value.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnEnableCancelfromMaster() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnEnableCancelfromMaster = ctrl
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "hidden")
            ctrl.ID = "hdnEnableCancelfromMaster"
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden field for the cancellation reason. It starts with no value and sits next to the
        ''' cancellation controls.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnCancelationReason() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnCancelationReason = ctrl
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "hidden")
            ctrl.ID = "hdnCancelationReason"
            Return ctrl
        End Function

        ''' <summary>
        ''' Cancellation remarks box. Rows 5 and Cols 18 set its initial size. The 90% width in the
        ''' style controls the width on screen.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtCancellationRemark() As HtmlTextArea
            Dim ctrl As New HtmlTextArea()
            txtCancellationRemark = ctrl
            ctrl.Name = "txtCancellationRemark"
            ctrl.ID = "txtCancellationRemark"
            ctrl.Rows = 5
            ctrl.Cols = 18
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("placeholder", "Cancellation remarks")
            attrs.SetAttribute("autocomplete", "Off")
            ' Starts hidden with display:none, unlike Visible False, so it is rendered and can be
            ' shown on the client.
            attrs.SetAttribute("style", "display:none;width: 90%;" & vbCrLf & "                                                              margin-left: 2px; text-align: left; padding-right: 2px; ")
            ' maxlength here is only a browser attribute on the textarea. Nothing on the server
            ' enforces the 249 limit.
            attrs.SetAttribute("maxlength", "249")
            Return ctrl
        End Function

        ''' <summary>
        ''' List for choosing a cancellation remark. With no items declared, its contents are
        ''' whatever server code adds.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlddlRemarks() As DropDownList
            Dim ctrl As New DropDownList()
            ddlRemarks = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ddlRemarks"
            ' No items are declared for this list here.
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("style", "float:right;width:80%")
            attrs.SetAttribute("title", "Cancellation Remarks")
            Return ctrl
        End Function

        ''' <summary>
        ''' Confirm button of the cancellation block. Because its type is button, clicking it does
        ''' not submit the form by itself.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCancelConfirm() As HtmlInputButton
            Dim ctrl As New HtmlInputButton()
            CancelConfirm = ctrl
            Dim attrs As IAttributeAccessor = ctrl
            attrs.SetAttribute("type", "button")
            attrs.SetAttribute("style", "margin-top :1px; float:right")
            ' A type=button input; the code-behind handles its ServerClick, so a click posts back
            ' through script to CancelConfirm_ServerClick.
            ctrl.Value = "Save"
            attrs.SetAttribute("class", "NewButton")
            ctrl.ID = "CancelConfirm"
            ctrl.Name = "CancelConfirm"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the form and its children in order. The ScriptManager comes first, because an
        ''' UpdatePanel needs a ScriptManager that appears before it in the page.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlform1() As HtmlForm
            Dim ctrl As New HtmlForm()
            form1 = ctrl
            ctrl.ID = "form1"
            Dim scriptManager As ScriptManager
            Dim remarksList As DropDownList
            Dim confirmButton As HtmlInputButton
            Dim updatePanel As UpdatePanel
            Dim message As Label
            Dim hiddenClearButton As Button
            Dim clrButton As HtmlInputButton
            Dim bottomSave As HtmlGenericControl
            Dim enableCancel, cancelationReason As HtmlInputHidden
            Dim cancellationRemark As HtmlTextArea
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            scriptManager = __BuildControlScriptManger1()
            parser.AddParsedSubObject(scriptManager)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            ' UpdatePanel1 is built before the bottom bar, but its triggers look up cmdSave and
            ' the other buttons by ID when the panel registers them, after the whole tree has been
            ' built.
            updatePanel = __BuildControlUpdatePanel1()
            parser.AddParsedSubObject(updatePanel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            ' LBLmsg sits outside UpdatePanel1. During an asynchronous postback from the triggers,
            ' only the panel is re-rendered, so changes made to this label then do not reach the
            ' browser. Visible False also keeps it out of the markup until it is set visible.
            message = __BuildControlLBLmsg()
            parser.AddParsedSubObject(message)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            ' BTNforClear is built here, outside UpdatePanel1. Its click still refreshes the panel
            ' asynchronously through the trigger named "BTNforClear".
            hiddenClearButton = __BuildControlBTNforClear()
            parser.AddParsedSubObject(hiddenClearButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            clrButton = __BuildControlbtnClr()
            parser.AddParsedSubObject(clrButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "           " & vbCrLf & "       "))
            bottomSave = __BuildControlDivBottomSave()
            parser.AddParsedSubObject(bottomSave)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "      "))
            enableCancel = __BuildControlhdnEnableCancelfromMaster()
            parser.AddParsedSubObject(enableCancel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "         "))
            cancelationReason = __BuildControlhdnCancelationReason()
            parser.AddParsedSubObject(cancelationReason)
            ' 33737 is 33347 plus 390. The slices around the cancellation controls continue at
            ' 34110 (33737 plus 373) and 34442 (34110 plus 332), ending at 34718.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(33737, 373, True))
            cancellationRemark = __BuildControltxtCancellationRemark()
            parser.AddParsedSubObject(cancellationRemark)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(34110, 332, True))
            remarksList = __BuildControlddlRemarks()
            parser.AddParsedSubObject(remarksList)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(34442, 276, True))
            confirmButton = __BuildControlCancelConfirm()
            parser.AddParsedSubObject(confirmButton)
            ' Closes the table and divs opened in the cancellation slices above.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    </tr>" & vbCrLf & "                    </table>" & vbCrLf & "              " & vbCrLf & "            </div>  " & vbCrLf & "    " & vbCrLf & "            </div>" & vbCrLf & "    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the page as a sequence: the doctype and html opening literal, the head, the body
        ''' opening with its onload, the form, and then the closing literal. The head is built
        ''' before the form, but it is rendered with cmdSave's ClientID.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(__ctrl As laundry_uniformissuereceiptvendor_aspx)
            ' Culture is set before any control is created. That way the
            ' CultureInfo.CurrentCulture conversions in the data-binding handlers already use the
            ' page's culture.
            InitializeCulture()
            Dim head As HtmlHead
            Dim form As HtmlForm
            Dim parser As IParserAccessor = __ctrl
            ' The literal declares XHTML 1.0 Transitional, which puts browsers into standards mode
            ' for this page.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = __BuildControlHead1()
            parser.AddParsedSubObject(head)
            ' The body calls forFocusingCursor on load, so the function has to be defined by the
            ' time the page finishes loading.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body onload=""forFocusingCursor()"">" & vbCrLf & "    "))
            form = __BuildControlform1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        ''' <summary>
        ''' Sets up the page before the lifecycle begins: base initialization, the resource pointer,
        ''' the full control tree, file dependencies, and then request validation, in that order.
        ''' </summary>
        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base initialization runs first, before the resource pointer is set and the tree
            ' is built.
            MyBase.FrameworkInitialize()
            ' The resource pointer has to be set before the tree is built.
            ' CreateResourceBasedLiteralControl and WriteUTF8ResourceString both read their text
            ' from it, so building first would leave every resource slice below without a source.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            ' The file dependencies are attached after the tree is built, using the list prepared
            ' in the constructor.
            AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation for this request. Form or query values that look like
            ' markup make the later read of that collection throw HttpRequestValidationException.
            ' That applies equally to the remarks, vendor and cancellation remark fields.
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Page uses this value in view state validation for this page type, so it stays fixed
            ' for this class.
            Return 1068450153
        End Function

        ''' <summary>
        ''' Passes the request to the base page, which runs the whole page lifecycle on the tree
        ''' built in FrameworkInitialize.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
