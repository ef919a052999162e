Namespace Database.Columns

	''' <summary>
	''' Each table gets one class of shared names, and every column comes in two forms. The
	''' ...Column form wraps the name in square brackets for building SQL text. The bare form is for
	''' reading fields from a DataRow or naming DataColumns. The brackets make Access read the text
	''' as an identifier even when it is a keyword or contains a space.
	''' </summary>
	Public Class Address

		''' <summary>
		''' These fields are not declared ReadOnly, but they are reachable only through the
		''' read-only properties, so they act as constants. Changing one of these strings renames
		''' the column for every query that uses it.
		''' </summary>
		Private Shared m_AddressIDColumn As String = "[AddressID]"
		''' <summary>
		''' The bare and bracketed strings of each pair must spell the same name, since a query
		''' written with one is read back with the other.
		''' </summary>
		Private Shared m_AddressID As String = "AddressID"

		''' <summary>
		''' Address1, Address2 and Address3 are three separate columns, not one column indexed by
		''' number, so code that shows a full street address reads row(Address.Address1),
		''' row(Address.Address2) and row(Address.Address3) and joins the three values itself.
		''' </summary>
		Private Shared m_Address1Column As String = "[Address1]"
		''' <summary>
		''' The bare name has to match the DataColumn name exactly as the filled table holds it,
		''' because a DataRow is indexed by that text and not by this field.
		''' </summary>
		Private Shared m_Address1 As String = "Address1"

		Private Shared m_Address2Column As String = "[Address2]"
		Private Shared m_Address2 As String = "Address2"

		Private Shared m_Address3Column As String = "[Address3]"
		Private Shared m_Address3 As String = "Address3"

		''' <summary>
		''' The bracketed form drops straight into SQL text: "ORDER BY " &amp; Address.CityColumn
		''' gives "ORDER BY [City]", and "ORDER BY " &amp; Address.CityColumn &amp; ", " &amp;
		''' Address.PostalCodeColumn gives "ORDER BY [City], [PostalCode]".
		''' </summary>
		Private Shared m_CityColumn As String = "[City]"
		Private Shared m_City As String = "City"

		''' <summary>
		''' Fax1, Fax2, Phone1 and Phone2 carry a digit, while Community and Member use a single
		''' Phone with no digit. Address.Phone1 is therefore "Phone1", and Community.Phone is
		''' "Phone", so the two strings cannot be swapped between tables.
		''' </summary>
		Private Shared m_Fax1Column As String = "[Fax1]"
		Private Shared m_Fax1 As String = "Fax1"

		Private Shared m_Fax2Column As String = "[Fax2]"
		Private Shared m_Fax2 As String = "Fax2"

		Private Shared m_Phone1Column As String = "[Phone1]"
		Private Shared m_Phone1 As String = "Phone1"

		Private Shared m_Phone2Column As String = "[Phone2]"
		Private Shared m_Phone2 As String = "Phone2"

		''' <summary>
		''' Each bracketed string here is the bare string with "[" in front and "]" after, so it is
		''' two characters longer. "[PostalCode]" has 12 characters and "PostalCode" has 10, and
		''' every pair in this file keeps that rule.
		''' </summary>
		Private Shared m_PostalCodeColumn As String = "[PostalCode]"
		Private Shared m_PostalCode As String = "PostalCode"

		''' <summary>
		''' RegionID is spelled the same as the key column in the Region class.
		''' </summary>
		Private Shared m_RegionIDColumn As String = "[RegionID]"
		''' <summary>
		''' Written with a table qualifier such as A, "A." &amp; Address.RegionIDColumn gives
		''' "A.[RegionID]". A join condition needs a qualifier on each side, because the two tables'
		''' strings are identical.
		''' </summary>
		Private Shared m_RegionID As String = "RegionID"


		''' <summary>
		''' Use this form for criteria text: "[AddressID]=" &amp; 7 gives "[AddressID]=7". The
		''' Visitor business object types this same literal itself instead of reading it here, so a
		''' rename has to be made in both places.
		''' </summary>
		Public Shared ReadOnly Property AddressIDColumn() As String
			Get
				' The getter hands back the stored field unchanged. .NET strings are immutable, so
				' a caller that appends to the result builds a new string and leaves the shared
				' name as it was.
				Return m_AddressIDColumn
			End Get
		End Property

		''' <summary>
		''' Use this form for indexing a row, as in row(Address.AddressID). A bracketed name would
		''' not find the column, because DataColumn names hold no brackets.
		''' </summary>
		Public Shared ReadOnly Property AddressID() As String
			Get
				' DataRow indexing with a name the table does not hold throws ArgumentException. A
				' misspelled bare name therefore fails at the first row read instead of quietly
				' yielding Nothing.
				Return m_AddressID
			End Get
		End Property

		''' <summary>
		''' The property is Shared, so callers write Address.Address1Column on the class itself. No
		''' instance is created, and all code reads the one stored string.
		''' </summary>
		Public Shared ReadOnly Property Address1Column() As String
			Get
				Return m_Address1Column
			End Get
		End Property

		Public Shared ReadOnly Property Address1() As String
			Get
				Return m_Address1
			End Get
		End Property

		Public Shared ReadOnly Property Address2Column() As String
			Get
				Return m_Address2Column
			End Get
		End Property

		Public Shared ReadOnly Property Address2() As String
			Get
				Return m_Address2
			End Get
		End Property

		Public Shared ReadOnly Property Address3Column() As String
			Get
				Return m_Address3Column
			End Get
		End Property

		Public Shared ReadOnly Property Address3() As String
			Get
				Return m_Address3
			End Get
		End Property

		Public Shared ReadOnly Property CityColumn() As String
			Get
				Return m_CityColumn
			End Get
		End Property

		Public Shared ReadOnly Property City() As String
			Get
				Return m_City
			End Get
		End Property

		''' <summary>
		''' Fax1Column and Fax1 follow the same pattern as every other pair: Column for SQL text,
		''' bare for row access.
		''' </summary>
		Public Shared ReadOnly Property Fax1Column() As String
			Get
				Return m_Fax1Column
			End Get
		End Property

		Public Shared ReadOnly Property Fax1() As String
			Get
				Return m_Fax1
			End Get
		End Property

		Public Shared ReadOnly Property Fax2Column() As String
			Get
				Return m_Fax2Column
			End Get
		End Property

		Public Shared ReadOnly Property Fax2() As String
			Get
				Return m_Fax2
			End Get
		End Property

		Public Shared ReadOnly Property Phone1Column() As String
			Get
				Return m_Phone1Column
			End Get
		End Property

		''' <summary>
		''' Phone1 returns "Phone1". Passing it to a Community or Member row would not find a
		''' column, since those classes name theirs "Phone".
		''' </summary>
		Public Shared ReadOnly Property Phone1() As String
			Get
				Return m_Phone1
			End Get
		End Property

		Public Shared ReadOnly Property Phone2Column() As String
			Get
				Return m_Phone2Column
			End Get
		End Property

		Public Shared ReadOnly Property Phone2() As String
			Get
				Return m_Phone2
			End Get
		End Property

		Public Shared ReadOnly Property PostalCodeColumn() As String
			Get
				Return m_PostalCodeColumn
			End Get
		End Property

		''' <summary>
		''' PostalCode is a column name only; nothing here checks or formats the postal code values
		''' stored under it.
		''' </summary>
		Public Shared ReadOnly Property PostalCode() As String
			Get
				Return m_PostalCode
			End Get
		End Property

		''' <summary>
		''' RegionIDColumn returns "[RegionID]", the same text as Region.RegionIDColumn, so either
		''' property gives the same criteria string.
		''' </summary>
		Public Shared ReadOnly Property RegionIDColumn() As String
			Get
				Return m_RegionIDColumn
			End Get
		End Property

		''' <summary>
		''' Because this bare name equals Region.RegionID, a value read with row(Address.RegionID)
		''' can be matched directly against row(Region.RegionID) on a Region row.
		''' </summary>
		Public Shared ReadOnly Property RegionID() As String
			Get
				Return m_RegionID
			End Get
		End Property


	End Class

	' /// <summary>
	' /// Columns for Community
	' /// </summary>
	Public Class Community

		''' <summary>
		''' The same bracketed text, such as [AddressID], [Name] or [DateStamp], appears in several
		''' of these classes. A column string alone therefore does not say which table it belongs
		''' to, and a statement that reads two of these tables at once has to qualify the names
		''' itself.
		''' </summary>
		Private Shared m_CommunityIDColumn As String = "[CommunityID]"
		''' <summary>
		''' CommunityID is also spelled this way in MemberCommunity and Role, so criteria such as
		''' CommunityIDColumn &amp; "=" &amp; 3, giving "[CommunityID]=3", read the same in any of
		''' those three tables.
		''' </summary>
		Private Shared m_CommunityID As String = "CommunityID"

		''' <summary>
		''' AddressID is spelled the same as the key column in the Address class.
		''' </summary>
		Private Shared m_AddressIDColumn As String = "[AddressID]"
		''' <summary>
		''' The same "[AddressID]" text also appears in Member and Visitor, so one AddressID value
		''' can be used as criteria against any of these tables.
		''' </summary>
		Private Shared m_AddressID As String = "AddressID"

		''' <summary>
		''' DateStamp is spelled identically in Community, Member, User and Visitor. A sort clause
		''' built as "ORDER BY " &amp; DateStampColumn &amp; " DESC" gives "ORDER BY [DateStamp]
		''' DESC" on any of them.
		''' </summary>
		Private Shared m_DateStampColumn As String = "[DateStamp]"
		Private Shared m_DateStamp As String = "DateStamp"

		Private Shared m_DescriptionColumn As String = "[Description]"
		Private Shared m_Description As String = "Description"

		Private Shared m_EmailColumn As String = "[Email]"
		Private Shared m_Email As String = "Email"

		Private Shared m_EstablishedColumn As String = "[Established]"
		Private Shared m_Established As String = "Established"

		Private Shared m_ExtensionColumn As String = "[Extension]"
		Private Shared m_Extension As String = "Extension"

		Private Shared m_HistoryColumn As String = "[History]"
		Private Shared m_History As String = "History"

		''' <summary>
		''' LogoURL and WebURL are two separate columns, so code that needs both reads two fields.
		''' </summary>
		Private Shared m_LogoURLColumn As String = "[LogoURL]"
		Private Shared m_LogoURL As String = "LogoURL"

		Private Shared m_MissionColumn As String = "[Mission]"
		Private Shared m_Mission As String = "Mission"

		Private Shared m_MottoColumn As String = "[Motto]"
		Private Shared m_Motto As String = "Motto"

		Private Shared m_NameColumn As String = "[Name]"
		Private Shared m_Name As String = "Name"

		Private Shared m_ParentIDColumn As String = "[ParentID]"
		Private Shared m_ParentID As String = "ParentID"

		''' <summary>
		''' Community has a single Phone plus Extension. A caller that shows a full number reads
		''' both, for example row(Community.Phone) and row(Community.Extension).
		''' </summary>
		Private Shared m_PhoneColumn As String = "[Phone]"
		Private Shared m_Phone As String = "Phone"

		Private Shared m_PurposeColumn As String = "[Purpose]"
		Private Shared m_Purpose As String = "Purpose"

		Private Shared m_RecurrenceColumn As String = "[Recurrence]"
		Private Shared m_Recurrence As String = "Recurrence"

		Private Shared m_ScriptureColumn As String = "[Scripture]"
		Private Shared m_Scripture As String = "Scripture"

		Private Shared m_WebURLColumn As String = "[WebURL]"
		Private Shared m_WebURL As String = "WebURL"


		''' <summary>
		''' Shared and read-only: Community.CommunityIDColumn is called on the class, and no code
		''' outside it can assign a different name.
		''' </summary>
		Public Shared ReadOnly Property CommunityIDColumn() As String
			Get
				Return m_CommunityIDColumn
			End Get
		End Property

		Public Shared ReadOnly Property CommunityID() As String
			Get
				Return m_CommunityID
			End Get
		End Property

		Public Shared ReadOnly Property AddressIDColumn() As String
			Get
				Return m_AddressIDColumn
			End Get
		End Property

		Public Shared ReadOnly Property AddressID() As String
			Get
				Return m_AddressID
			End Get
		End Property

		Public Shared ReadOnly Property DateStampColumn() As String
			Get
				Return m_DateStampColumn
			End Get
		End Property

		Public Shared ReadOnly Property DateStamp() As String
			Get
				Return m_DateStamp
			End Get
		End Property

		Public Shared ReadOnly Property DescriptionColumn() As String
			Get
				Return m_DescriptionColumn
			End Get
		End Property

		Public Shared ReadOnly Property Description() As String
			Get
				Return m_Description
			End Get
		End Property

		Public Shared ReadOnly Property EmailColumn() As String
			Get
				Return m_EmailColumn
			End Get
		End Property

		Public Shared ReadOnly Property Email() As String
			Get
				Return m_Email
			End Get
		End Property

		Public Shared ReadOnly Property EstablishedColumn() As String
			Get
				Return m_EstablishedColumn
			End Get
		End Property

		Public Shared ReadOnly Property Established() As String
			Get
				Return m_Established
			End Get
		End Property

		Public Shared ReadOnly Property ExtensionColumn() As String
			Get
				Return m_ExtensionColumn
			End Get
		End Property

		Public Shared ReadOnly Property Extension() As String
			Get
				Return m_Extension
			End Get
		End Property

		Public Shared ReadOnly Property HistoryColumn() As String
			Get
				Return m_HistoryColumn
			End Get
		End Property

		Public Shared ReadOnly Property History() As String
			Get
				Return m_History
			End Get
		End Property

		Public Shared ReadOnly Property LogoURLColumn() As String
			Get
				Return m_LogoURLColumn
			End Get
		End Property

		Public Shared ReadOnly Property LogoURL() As String
			Get
				Return m_LogoURL
			End Get
		End Property

		Public Shared ReadOnly Property MissionColumn() As String
			Get
				Return m_MissionColumn
			End Get
		End Property

		Public Shared ReadOnly Property Mission() As String
			Get
				Return m_Mission
			End Get
		End Property

		Public Shared ReadOnly Property MottoColumn() As String
			Get
				Return m_MottoColumn
			End Get
		End Property

		Public Shared ReadOnly Property Motto() As String
			Get
				Return m_Motto
			End Get
		End Property

		''' <summary>
		''' Because the property is Shared, Community.Name returns the text "Name", the column's
		''' name, and never the name stored in any community row.
		''' </summary>
		Public Shared ReadOnly Property NameColumn() As String
			Get
				Return m_NameColumn
			End Get
		End Property

		''' <summary>
		''' Used as row(Community.Name), this reads that row's value from the "Name" column.
		''' </summary>
		Public Shared ReadOnly Property Name() As String
			Get
				Return m_Name
			End Get
		End Property

		Public Shared ReadOnly Property ParentIDColumn() As String
			Get
				Return m_ParentIDColumn
			End Get
		End Property

		Public Shared ReadOnly Property ParentID() As String
			Get
				Return m_ParentID
			End Get
		End Property

		Public Shared ReadOnly Property PhoneColumn() As String
			Get
				Return m_PhoneColumn
			End Get
		End Property

		Public Shared ReadOnly Property Phone() As String
			Get
				Return m_Phone
			End Get
		End Property

		Public Shared ReadOnly Property PurposeColumn() As String
			Get
				Return m_PurposeColumn
			End Get
		End Property

		Public Shared ReadOnly Property Purpose() As String
			Get
				Return m_Purpose
			End Get
		End Property

		Public Shared ReadOnly Property RecurrenceColumn() As String
			Get
				Return m_RecurrenceColumn
			End Get
		End Property

		Public Shared ReadOnly Property Recurrence() As String
			Get
				Return m_Recurrence
			End Get
		End Property

		Public Shared ReadOnly Property ScriptureColumn() As String
			Get
				Return m_ScriptureColumn
			End Get
		End Property

		Public Shared ReadOnly Property Scripture() As String
			Get
				Return m_Scripture
			End Get
		End Property

		Public Shared ReadOnly Property WebURLColumn() As String
			Get
				Return m_WebURLColumn
			End Get
		End Property

		Public Shared ReadOnly Property WebURL() As String
			Get
				' Returns "WebURL", the bare key for reading the column from a DataRow.
				Return m_WebURL
			End Get
		End Property


	End Class
	''' <summary>
	''' CountryID is the name that Region uses to refer to a row here.
	''' </summary>
	Public Class Country

		''' <summary>
		''' CountryID is the key name here. Region's CountryID pair spells the same text, so
		''' "[CountryID]=" &amp; 5 gives the same criteria string "[CountryID]=5" whichever class it
		''' is built from.
		''' </summary>
		Private Shared m_CountryIDColumn As String = "[CountryID]"
		Private Shared m_CountryID As String = "CountryID"

		''' <summary>
		''' Code and UPSCode are separate columns. Using CodeColumn where UPSCodeColumn was meant
		''' still runs, because both columns exist, but it reads the other field.
		''' </summary>
		Private Shared m_CodeColumn As String = "[Code]"
		Private Shared m_Code As String = "Code"

		''' <summary>
		''' IsActive is spelled the same in Country, Member and Visitor, so one criteria fragment
		''' built from IsActiveColumn fits any of the three tables.
		''' </summary>
		Private Shared m_IsActiveColumn As String = "[IsActive]"
		Private Shared m_IsActive As String = "IsActive"

		Private Shared m_NameColumn As String = "[Name]"
		Private Shared m_Name As String = "Name"

		Private Shared m_UPSCodeColumn As String = "[UPSCode]"
		Private Shared m_UPSCode As String = "UPSCode"


		Public Shared ReadOnly Property CountryIDColumn() As String
			Get
				Return m_CountryIDColumn
			End Get
		End Property

		Public Shared ReadOnly Property CountryID() As String
			Get
				Return m_CountryID
			End Get
		End Property

		Public Shared ReadOnly Property CodeColumn() As String
			Get
				Return m_CodeColumn
			End Get
		End Property

		Public Shared ReadOnly Property Code() As String
			Get
				Return m_Code
			End Get
		End Property

		Public Shared ReadOnly Property IsActiveColumn() As String
			Get
				Return m_IsActiveColumn
			End Get
		End Property

		Public Shared ReadOnly Property IsActive() As String
			Get
				Return m_IsActive
			End Get
		End Property

		Public Shared ReadOnly Property NameColumn() As String
			Get
				Return m_NameColumn
			End Get
		End Property

		''' <summary>
		''' Country.Name returns "Name", which is also what Region.Name returns. A row holding both
		''' tables' names needs the query to give them different names first.
		''' </summary>
		Public Shared ReadOnly Property Name() As String
			Get
				Return m_Name
			End Get
		End Property

		Public Shared ReadOnly Property UPSCodeColumn() As String
			Get
				Return m_UPSCodeColumn
			End Get
		End Property

		Public Shared ReadOnly Property UPSCode() As String
			Get
				' Returns "UPSCode", the bare key for reading that field from a DataRow.
				Return m_UPSCode
			End Get
		End Property


	End Class
	''' <summary>
	''' Member names both AddressID and UserID, spelled exactly as in the Address and User classes,
	''' so criteria built from either class match the same text.
	''' </summary>
	Public Class Member

		''' <summary>
		''' MemberID is the key name here. MemberCommunity names the same column in its own MemberID
		''' pair with the same text.
		''' </summary>
		Private Shared m_MemberIDColumn As String = "[MemberID]"
		Private Shared m_MemberID As String = "MemberID"

		Private Shared m_AddressIDColumn As String = "[AddressID]"
		Private Shared m_AddressID As String = "AddressID"

		''' <summary>
		''' Answer and Question are kept as separate columns, so code that checks one against the
		''' other reads both fields from the same row.
		''' </summary>
		Private Shared m_AnswerColumn As String = "[Answer]"
		Private Shared m_Answer As String = "Answer"

		Private Shared m_BiographyColumn As String = "[Biography]"
		Private Shared m_Biography As String = "Biography"

		Private Shared m_BirthDateColumn As String = "[BirthDate]"
		Private Shared m_BirthDate As String = "BirthDate"

		Private Shared m_CommentColumn As String = "[Comment]"
		Private Shared m_Comment As String = "Comment"

		Private Shared m_DateStampColumn As String = "[DateStamp]"
		Private Shared m_DateStamp As String = "DateStamp"

		Private Shared m_EmailColumn As String = "[Email]"
		Private Shared m_Email As String = "Email"

		Private Shared m_ExtensionColumn As String = "[Extension]"
		Private Shared m_Extension As String = "Extension"

		Private Shared m_IsActiveColumn As String = "[IsActive]"
		Private Shared m_IsActive As String = "IsActive"

		Private Shared m_IsApprovedColumn As String = "[IsApproved]"
		Private Shared m_IsApproved As String = "IsApproved"

		''' <summary>
		''' IsLocked, IsApproved and IsActive are three separate columns. Criteria that test more
		''' than one of them join the strings itself, for example IsActiveColumn &amp; "=True AND "
		''' &amp; IsLockedColumn &amp; "=False".
		''' </summary>
		Private Shared m_IsLockedColumn As String = "[IsLocked]"
		Private Shared m_IsLocked As String = "IsLocked"

		''' <summary>
		''' LastLoginDate is a separate column from DateStamp. Sorting by one instead of the other
		''' still runs but orders the rows by a different field.
		''' </summary>
		Private Shared m_LastLoginDateColumn As String = "[LastLoginDate]"
		Private Shared m_LastLoginDate As String = "LastLoginDate"

		Private Shared m_NameColumn As String = "[Name]"
		Private Shared m_Name As String = "Name"

		Private Shared m_NotesColumn As String = "[Notes]"
		Private Shared m_Notes As String = "Notes"

		''' <summary>
		''' Number is spelled the same here and in Visitor, so "[Number]" alone does not say which
		''' of the two tables it refers to.
		''' </summary>
		Private Shared m_NumberColumn As String = "[Number]"
		Private Shared m_Number As String = "Number"

		''' <summary>
		''' Only the column's name is kept here, as with every field in this class; no stored value
		''' passes through it.
		''' </summary>
		Private Shared m_PasswordColumn As String = "[Password]"
		Private Shared m_Password As String = "Password"

		Private Shared m_PhoneColumn As String = "[Phone]"
		Private Shared m_Phone As String = "Phone"

		Private Shared m_PictureURLColumn As String = "[PictureURL]"
		Private Shared m_PictureURL As String = "PictureURL"

		Private Shared m_QuestionColumn As String = "[Question]"
		Private Shared m_Question As String = "Question"

		Private Shared m_TitleColumn As String = "[Title]"
		Private Shared m_Title As String = "Title"

		''' <summary>
		''' UserID matches the User class's key text, so a value read with row(Member.UserID) can be
		''' compared directly with row(User.UserID).
		''' </summary>
		Private Shared m_UserIDColumn As String = "[UserID]"
		Private Shared m_UserID As String = "UserID"


		''' <summary>
		''' MemberIDColumn gives "[MemberID]" for criteria, such as "[MemberID]=" &amp; 12, which
		''' gives "[MemberID]=12".
		''' </summary>
		Public Shared ReadOnly Property MemberIDColumn() As String
			Get
				Return m_MemberIDColumn
			End Get
		End Property

		Public Shared ReadOnly Property MemberID() As String
			Get
				Return m_MemberID
			End Get
		End Property

		Public Shared ReadOnly Property AddressIDColumn() As String
			Get
				Return m_AddressIDColumn
			End Get
		End Property

		Public Shared ReadOnly Property AddressID() As String
			Get
				Return m_AddressID
			End Get
		End Property

		Public Shared ReadOnly Property AnswerColumn() As String
			Get
				Return m_AnswerColumn
			End Get
		End Property

		Public Shared ReadOnly Property Answer() As String
			Get
				Return m_Answer
			End Get
		End Property

		Public Shared ReadOnly Property BiographyColumn() As String
			Get
				Return m_BiographyColumn
			End Get
		End Property

		Public Shared ReadOnly Property Biography() As String
			Get
				Return m_Biography
			End Get
		End Property

		Public Shared ReadOnly Property BirthDateColumn() As String
			Get
				Return m_BirthDateColumn
			End Get
		End Property

		Public Shared ReadOnly Property BirthDate() As String
			Get
				Return m_BirthDate
			End Get
		End Property

		Public Shared ReadOnly Property CommentColumn() As String
			Get
				Return m_CommentColumn
			End Get
		End Property

		Public Shared ReadOnly Property Comment() As String
			Get
				Return m_Comment
			End Get
		End Property

		Public Shared ReadOnly Property DateStampColumn() As String
			Get
				Return m_DateStampColumn
			End Get
		End Property

		Public Shared ReadOnly Property DateStamp() As String
			Get
				Return m_DateStamp
			End Get
		End Property

		Public Shared ReadOnly Property EmailColumn() As String
			Get
				Return m_EmailColumn
			End Get
		End Property

		Public Shared ReadOnly Property Email() As String
			Get
				Return m_Email
			End Get
		End Property

		Public Shared ReadOnly Property ExtensionColumn() As String
			Get
				Return m_ExtensionColumn
			End Get
		End Property

		Public Shared ReadOnly Property Extension() As String
			Get
				Return m_Extension
			End Get
		End Property

		Public Shared ReadOnly Property IsActiveColumn() As String
			Get
				Return m_IsActiveColumn
			End Get
		End Property

		Public Shared ReadOnly Property IsActive() As String
			Get
				Return m_IsActive
			End Get
		End Property

		Public Shared ReadOnly Property IsApprovedColumn() As String
			Get
				Return m_IsApprovedColumn
			End Get
		End Property

		Public Shared ReadOnly Property IsApproved() As String
			Get
				Return m_IsApproved
			End Get
		End Property

		Public Shared ReadOnly Property IsLockedColumn() As String
			Get
				Return m_IsLockedColumn
			End Get
		End Property

		Public Shared ReadOnly Property IsLocked() As String
			Get
				Return m_IsLocked
			End Get
		End Property

		Public Shared ReadOnly Property LastLoginDateColumn() As String
			Get
				Return m_LastLoginDateColumn
			End Get
		End Property

		Public Shared ReadOnly Property LastLoginDate() As String
			Get
				Return m_LastLoginDate
			End Get
		End Property

		Public Shared ReadOnly Property NameColumn() As String
			Get
				Return m_NameColumn
			End Get
		End Property

		Public Shared ReadOnly Property Name() As String
			Get
				Return m_Name
			End Get
		End Property

		Public Shared ReadOnly Property NotesColumn() As String
			Get
				Return m_NotesColumn
			End Get
		End Property

		Public Shared ReadOnly Property Notes() As String
			Get
				Return m_Notes
			End Get
		End Property

		Public Shared ReadOnly Property NumberColumn() As String
			Get
				Return m_NumberColumn
			End Get
		End Property

		''' <summary>
		''' Member.Number returns the text "Number" for row indexing, the same string as
		''' Visitor.Number.
		''' </summary>
		Public Shared ReadOnly Property Number() As String
			Get
				Return m_Number
			End Get
		End Property

		Public Shared ReadOnly Property PasswordColumn() As String
			Get
				Return m_PasswordColumn
			End Get
		End Property

		Public Shared ReadOnly Property Password() As String
			Get
				Return m_Password
			End Get
		End Property

		Public Shared ReadOnly Property PhoneColumn() As String
			Get
				Return m_PhoneColumn
			End Get
		End Property

		Public Shared ReadOnly Property Phone() As String
			Get
				Return m_Phone
			End Get
		End Property

		Public Shared ReadOnly Property PictureURLColumn() As String
			Get
				Return m_PictureURLColumn
			End Get
		End Property

		Public Shared ReadOnly Property PictureURL() As String
			Get
				Return m_PictureURL
			End Get
		End Property

		Public Shared ReadOnly Property QuestionColumn() As String
			Get
				Return m_QuestionColumn
			End Get
		End Property

		Public Shared ReadOnly Property Question() As String
			Get
				Return m_Question
			End Get
		End Property

		Public Shared ReadOnly Property TitleColumn() As String
			Get
				Return m_TitleColumn
			End Get
		End Property

		Public Shared ReadOnly Property Title() As String
			Get
				Return m_Title
			End Get
		End Property

		Public Shared ReadOnly Property UserIDColumn() As String
			Get
				Return m_UserIDColumn
			End Get
		End Property

		Public Shared ReadOnly Property UserID() As String
			Get
				' Returns "UserID", the bare key for reading the link to User from a Member row.
				Return m_UserID
			End Get
		End Property


	End Class
	' /// <summary>
	' /// Columns for MemberCommunity
	' /// </summary>
	Public Class MemberCommunity

		''' <summary>
		''' Each row links one MemberID and one CommunityID, spelled as in the Member and Community
		''' classes, and adds IsLeader. MemberCommunityID is the row's own key name.
		''' </summary>
		Private Shared m_MemberCommunityIDColumn As String = "[MemberCommunityID]"
		''' <summary>
		''' MemberCommunityID identifies the link row itself. Deleting one membership by this key
		''' touches only that row, while criteria on MemberID or CommunityID can match many link
		''' rows.
		''' </summary>
		Private Shared m_MemberCommunityID As String = "MemberCommunityID"

		Private Shared m_CommunityIDColumn As String = "[CommunityID]"
		Private Shared m_CommunityID As String = "CommunityID"

		''' <summary>
		''' IsLeader is the only column here besides the three IDs, so it is the one field that
		''' describes the link rather than naming a table.
		''' </summary>
		Private Shared m_IsLeaderColumn As String = "[IsLeader]"
		Private Shared m_IsLeader As String = "IsLeader"

		Private Shared m_MemberIDColumn As String = "[MemberID]"
		Private Shared m_MemberID As String = "MemberID"


		''' <summary>
		''' MemberCommunityIDColumn gives "[MemberCommunityID]", for criteria that address one link
		''' row.
		''' </summary>
		Public Shared ReadOnly Property MemberCommunityIDColumn() As String
			Get
				Return m_MemberCommunityIDColumn
			End Get
		End Property

		Public Shared ReadOnly Property MemberCommunityID() As String
			Get
				Return m_MemberCommunityID
			End Get
		End Property

		Public Shared ReadOnly Property CommunityIDColumn() As String
			Get
				Return m_CommunityIDColumn
			End Get
		End Property

		Public Shared ReadOnly Property CommunityID() As String
			Get
				Return m_CommunityID
			End Get
		End Property

		Public Shared ReadOnly Property IsLeaderColumn() As String
			Get
				Return m_IsLeaderColumn
			End Get
		End Property

		Public Shared ReadOnly Property IsLeader() As String
			Get
				Return m_IsLeader
			End Get
		End Property

		Public Shared ReadOnly Property MemberIDColumn() As String
			Get
				Return m_MemberIDColumn
			End Get
		End Property

		''' <summary>
		''' Returns "MemberID", equal to Member.MemberID, so the value read from a link row can be
		''' used straight away to find the Member row.
		''' </summary>
		Public Shared ReadOnly Property MemberID() As String
			Get
				Return m_MemberID
			End Get
		End Property


	End Class
	' /// <summary>
	' /// Columns for Region
	' /// </summary>
	Public Class Region

		''' <summary>
		''' CountryID is spelled the same as the key column in the Country class.
		''' </summary>
		Private Shared m_RegionIDColumn As String = "[RegionID]"
		''' <summary>
		''' RegionID is the key name that Address uses to refer to a row here.
		''' </summary>
		Private Shared m_RegionID As String = "RegionID"

		''' <summary>
		''' Abbreviation and Name are separate columns, so code that shows a short form reads
		''' Abbreviation and code that shows the full name reads Name.
		''' </summary>
		Private Shared m_AbbreviationColumn As String = "[Abbreviation]"
		Private Shared m_Abbreviation As String = "Abbreviation"

		Private Shared m_CountryIDColumn As String = "[CountryID]"
		Private Shared m_CountryID As String = "CountryID"

		Private Shared m_NameColumn As String = "[Name]"
		Private Shared m_Name As String = "Name"


		''' <summary>
		''' RegionIDColumn gives "[RegionID]"; "[RegionID]=" &amp; 4 gives the criteria
		''' "[RegionID]=4".
		''' </summary>
		Public Shared ReadOnly Property RegionIDColumn() As String
			Get
				Return m_RegionIDColumn
			End Get
		End Property

		Public Shared ReadOnly Property RegionID() As String
			Get
				Return m_RegionID
			End Get
		End Property

		Public Shared ReadOnly Property AbbreviationColumn() As String
			Get
				Return m_AbbreviationColumn
			End Get
		End Property

		Public Shared ReadOnly Property Abbreviation() As String
			Get
				Return m_Abbreviation
			End Get
		End Property

		Public Shared ReadOnly Property CountryIDColumn() As String
			Get
				Return m_CountryIDColumn
			End Get
		End Property

		Public Shared ReadOnly Property CountryID() As String
			Get
				Return m_CountryID
			End Get
		End Property

		Public Shared ReadOnly Property NameColumn() As String
			Get
				Return m_NameColumn
			End Get
		End Property

		Public Shared ReadOnly Property Name() As String
			Get
				' Returns "Name", the same bare text that Country and several other classes return
				' for their own Name columns.
				Return m_Name
			End Get
		End Property


	End Class
	' /// <summary>
	' /// Columns for Role
	' /// </summary>
	Public Class Role

		''' <summary>
		''' CommunityID is spelled the same as the key column in the Community class.
		''' </summary>
		Private Shared m_RoleIDColumn As String = "[RoleID]"
		''' <summary>
		''' RoleID is the key name here. UserInRole's RoleID pair spells the same text.
		''' </summary>
		Private Shared m_RoleID As String = "RoleID"

		Private Shared m_CommunityIDColumn As String = "[CommunityID]"
		Private Shared m_CommunityID As String = "CommunityID"

		Private Shared m_DescriptionColumn As String = "[Description]"
		Private Shared m_Description As String = "Description"

		''' <summary>
		''' Expiration and StartDate are two separate date columns. A range test joins them itself,
		''' for example StartDateColumn &amp; "&lt;=? AND " &amp; ExpirationColumn &amp; "&gt;=?".
		''' </summary>
		Private Shared m_ExpirationColumn As String = "[Expiration]"
		Private Shared m_Expiration As String = "Expiration"

		Private Shared m_IsManagerColumn As String = "[IsManager]"
		Private Shared m_IsManager As String = "IsManager"

		Private Shared m_NameColumn As String = "[Name]"
		Private Shared m_Name As String = "Name"

		''' <summary>
		''' StartDate is a different column from Expiration; nothing here links or orders the two.
		''' </summary>
		Private Shared m_StartDateColumn As String = "[StartDate]"
		Private Shared m_StartDate As String = "StartDate"


		''' <summary>
		''' RoleIDColumn gives "[RoleID]", the same text as UserInRole.RoleIDColumn.
		''' </summary>
		Public Shared ReadOnly Property RoleIDColumn() As String
			Get
				Return m_RoleIDColumn
			End Get
		End Property

		Public Shared ReadOnly Property RoleID() As String
			Get
				Return m_RoleID
			End Get
		End Property

		Public Shared ReadOnly Property CommunityIDColumn() As String
			Get
				Return m_CommunityIDColumn
			End Get
		End Property

		Public Shared ReadOnly Property CommunityID() As String
			Get
				Return m_CommunityID
			End Get
		End Property

		Public Shared ReadOnly Property DescriptionColumn() As String
			Get
				Return m_DescriptionColumn
			End Get
		End Property

		Public Shared ReadOnly Property Description() As String
			Get
				Return m_Description
			End Get
		End Property

		Public Shared ReadOnly Property ExpirationColumn() As String
			Get
				Return m_ExpirationColumn
			End Get
		End Property

		Public Shared ReadOnly Property Expiration() As String
			Get
				Return m_Expiration
			End Get
		End Property

		Public Shared ReadOnly Property IsManagerColumn() As String
			Get
				Return m_IsManagerColumn
			End Get
		End Property

		Public Shared ReadOnly Property IsManager() As String
			Get
				Return m_IsManager
			End Get
		End Property

		Public Shared ReadOnly Property NameColumn() As String
			Get
				Return m_NameColumn
			End Get
		End Property

		Public Shared ReadOnly Property Name() As String
			Get
				Return m_Name
			End Get
		End Property

		Public Shared ReadOnly Property StartDateColumn() As String
			Get
				Return m_StartDateColumn
			End Get
		End Property

		Public Shared ReadOnly Property StartDate() As String
			Get
				' Returns "StartDate", the bare key for reading that field from a Role row.
				Return m_StartDate
			End Get
		End Property


	End Class
	''' <summary>
	''' UserID is spelled the same here, in Member and in UserInRole.
	''' </summary>
	Public Class User

		''' <summary>
		''' UserID is the key name here, matched by the UserID pairs in Member and UserInRole.
		''' </summary>
		Private Shared m_UserIDColumn As String = "[UserID]"
		Private Shared m_UserID As String = "UserID"

		''' <summary>
		''' DateStamp uses the same text as Community, Member and Visitor, so its bracketed form
		''' alone does not say which of these tables it refers to.
		''' </summary>
		Private Shared m_DateStampColumn As String = "[DateStamp]"
		Private Shared m_DateStamp As String = "DateStamp"

		Private Shared m_NameColumn As String = "[Name]"
		Private Shared m_Name As String = "Name"


		Public Shared ReadOnly Property UserIDColumn() As String
			Get
				Return m_UserIDColumn
			End Get
		End Property

		Public Shared ReadOnly Property UserID() As String
			Get
				Return m_UserID
			End Get
		End Property

		Public Shared ReadOnly Property DateStampColumn() As String
			Get
				Return m_DateStampColumn
			End Get
		End Property

		Public Shared ReadOnly Property DateStamp() As String
			Get
				Return m_DateStamp
			End Get
		End Property

		Public Shared ReadOnly Property NameColumn() As String
			Get
				Return m_NameColumn
			End Get
		End Property

		Public Shared ReadOnly Property Name() As String
			Get
				' User.Name returns "Name", the column's name, and not any user's name.
				Return m_Name
			End Get
		End Property


	End Class
	''' <summary>
	''' Each row links one RoleID and one UserID, spelled as in the Role and User classes.
	''' UserInRoleID is the row's own key name.
	''' </summary>
	Public Class UserInRole

		''' <summary>
		''' UserInRoleID identifies the link row itself. Removing one user from one role by this key
		''' leaves the user's other role rows in place.
		''' </summary>
		Private Shared m_UserInRoleIDColumn As String = "[UserInRoleID]"
		Private Shared m_UserInRoleID As String = "UserInRoleID"

		''' <summary>
		''' RoleID and UserID here use the same text as the key pairs in Role and User, so values
		''' read from a link row can be used as criteria on those tables without change.
		''' </summary>
		Private Shared m_RoleIDColumn As String = "[RoleID]"
		Private Shared m_RoleID As String = "RoleID"

		Private Shared m_UserIDColumn As String = "[UserID]"
		Private Shared m_UserID As String = "UserID"


		Public Shared ReadOnly Property UserInRoleIDColumn() As String
			Get
				Return m_UserInRoleIDColumn
			End Get
		End Property

		Public Shared ReadOnly Property UserInRoleID() As String
			Get
				Return m_UserInRoleID
			End Get
		End Property

		Public Shared ReadOnly Property RoleIDColumn() As String
			Get
				Return m_RoleIDColumn
			End Get
		End Property

		Public Shared ReadOnly Property RoleID() As String
			Get
				Return m_RoleID
			End Get
		End Property

		Public Shared ReadOnly Property UserIDColumn() As String
			Get
				Return m_UserIDColumn
			End Get
		End Property

		Public Shared ReadOnly Property UserID() As String
			Get
				' Returns "UserID", the bare key for reading the user side of the link from a row.
				Return m_UserID
			End Get
		End Property


	End Class
	' /// <summary>
	' /// Columns for Visitor
	' /// </summary>
	Public Class Visitor

		''' <summary>
		''' There is one pair per field of the Visitor business object, in the same order:
		''' VisitorID, AddressID, DateStamp, Email, IsActive, Name, Number. Its Address property has
		''' no column; it is loaded through AddressID. A field added to that object needs a pair
		''' added here too.
		''' </summary>
		Private Shared m_VisitorIDColumn As String = "[VisitorID]"
		''' <summary>
		''' VisitorID is the key name here; no other class in this namespace declares a VisitorID
		''' pair.
		''' </summary>
		Private Shared m_VisitorID As String = "VisitorID"

		''' <summary>
		''' "[AddressID]" is the same text as in Address, so criteria built from
		''' Visitor.AddressIDColumn, such as "[AddressID]=" &amp; 7 giving "[AddressID]=7", also
		''' select the matching row when run against the Address table.
		''' </summary>
		Private Shared m_AddressIDColumn As String = "[AddressID]"
		Private Shared m_AddressID As String = "AddressID"

		Private Shared m_DateStampColumn As String = "[DateStamp]"
		Private Shared m_DateStamp As String = "DateStamp"

		Private Shared m_EmailColumn As String = "[Email]"
		Private Shared m_Email As String = "Email"

		Private Shared m_IsActiveColumn As String = "[IsActive]"
		Private Shared m_IsActive As String = "IsActive"

		Private Shared m_NameColumn As String = "[Name]"
		Private Shared m_Name As String = "Name"

		''' <summary>
		''' Number is spelled as in Member, so "[Number]" is shared by both tables and needs
		''' qualifying wherever both appear in one statement.
		''' </summary>
		Private Shared m_NumberColumn As String = "[Number]"
		Private Shared m_Number As String = "Number"


		''' <summary>
		''' VisitorIDColumn gives "[VisitorID]"; "[VisitorID]=" &amp; 9 gives the criteria
		''' "[VisitorID]=9".
		''' </summary>
		Public Shared ReadOnly Property VisitorIDColumn() As String
			Get
				Return m_VisitorIDColumn
			End Get
		End Property

		Public Shared ReadOnly Property VisitorID() As String
			Get
				Return m_VisitorID
			End Get
		End Property

		Public Shared ReadOnly Property AddressIDColumn() As String
			Get
				Return m_AddressIDColumn
			End Get
		End Property

		Public Shared ReadOnly Property AddressID() As String
			Get
				Return m_AddressID
			End Get
		End Property

		Public Shared ReadOnly Property DateStampColumn() As String
			Get
				Return m_DateStampColumn
			End Get
		End Property

		Public Shared ReadOnly Property DateStamp() As String
			Get
				Return m_DateStamp
			End Get
		End Property

		Public Shared ReadOnly Property EmailColumn() As String
			Get
				Return m_EmailColumn
			End Get
		End Property

		Public Shared ReadOnly Property Email() As String
			Get
				Return m_Email
			End Get
		End Property

		Public Shared ReadOnly Property IsActiveColumn() As String
			Get
				Return m_IsActiveColumn
			End Get
		End Property

		Public Shared ReadOnly Property IsActive() As String
			Get
				Return m_IsActive
			End Get
		End Property

		Public Shared ReadOnly Property NameColumn() As String
			Get
				Return m_NameColumn
			End Get
		End Property

		Public Shared ReadOnly Property Name() As String
			Get
				Return m_Name
			End Get
		End Property

		Public Shared ReadOnly Property NumberColumn() As String
			Get
				Return m_NumberColumn
			End Get
		End Property

		Public Shared ReadOnly Property Number() As String
			Get
				' Returns "Number", the last bare key of this class, used to read that field from
				' a Visitor row.
				Return m_Number
			End Get
		End Property


	End Class


End Namespace
