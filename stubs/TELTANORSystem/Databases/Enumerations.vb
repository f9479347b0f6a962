' Stands in for the framework's TELTANOREnumerations (TELTANORSystem.ConstantsAndStructures): the form
' modes, status strip modes, date picker styles, the control property enums and the small lookup
' enums. The program spells most members several ways; names for one meaning share one value.
' A Module, so that Imports TELTANORSystem.ConstantsAndStructures also makes the enums visible.

Namespace TELTANORSystem.ConstantsAndStructures

    Public Module TELTANOREnumerations

        ''' <summary>
        ''' The mode a data form works in. Values: 0 read only (inspect, view), 1 change (edit,
        ''' update), 2 add, 3 none (no record), 4 extend, 5 search. frmChangeOrder passes the literal
        ''' 1 for change and 2 for add. CStr of a mode gives its number.
        ''' </summary>
        Public Enum DATA_FORM_MODE
            ' read only: the record is shown, nothing is saved
            READ_ONLY_MODE = 0
            READONLY_MODE = 0
            READ_ONLY_FORM = 0
            READ_ONLY = 0
            READ = 0
            READ_RECORD = 0
            DATA_REVIEW = 0
            DATA_SHOW = 0
            Display = 0
            modeDisplay = 0
            FOR_DISPLAY_ONLY = 0
            Browse = 0
            ViewMode = 0
            VIEW_MODE = 0
            MODE_VIEW = 0
            dfView = 0
            FORM_VIEW_ONLY = 0
            INSPECT_MODE = 0
            INQUIRY_MODE = 0
            PROGRAM_MODE = 0

            ' change: an existing record is edited and saved back
            CHANGE_MODE = 1
            EDIT_MODE = 1
            EDIT = 1
            EDIT_RECORD = 1
            MODE_EDIT = 1
            dfEdit = 1
            DataFormModeEdit = 1
            UPDATE_MODE = 1
            Update = 1
            DATA_UPDATE = 1
            FORM_UPDATE_MODE = 1
            FORM_ADD_UPDATE = 1
            MODIFY = 1
            MODIFY_MODE = 1
            MODIFY_FORM_MODE = 1
            NewRecordMode = 1
            WRITE = 1
            DATA_ENTRY = 1
            DELETE_MODE = 1
            VENDOR_MODE = 1
            Already_Exist = 1

            ' add: a new record is entered
            ADD_MODE = 2
            ADD = 2
            ADDMODE = 2
            AddRecordMode = 2
            ADD_FORM = 2
            ADD_RECORD = 2
            ADD_RECORD_MODE = 2
            DATA_ADD = 2
            FM_ADD = 2
            FORM_ADD_MODE = 2
            MODE_ADD = 2
            acAdd = 2
            dfAdd = 2
            frmAdd = 2
            modeAdd = 2
            W_ADD_DATA_FORM_MODE = 2
            AUDIT_MODE = 2
            FINANCE_MODE = 2
            OPEN_MODE = 2
            ACTIVE_MODE = 2
            TRANSMIT = 2
            CONTROL_OBJECT_MODE = 2

            ' none: the form holds no record
            NONE = 3
            UNDEFINED_MODE = 3
            UNUSED_MODE = 3
            NoRecords_MODE = 3

            ' extend: a purchase order is extended
            EXTEND_MODE = 4

            ' search
            SEARCH_FORM = 5
        End Enum

        ''' <summary>
        ''' How a status strip is laid out: 0 standard (message, user, mode panels), 1 with a
        ''' progress bar, 2 showing the update mode and dirty flag, 3 report design, 4 auto number.
        ''' </summary>
        Public Enum TELTANORStatusStripMode
            Standard = 0
            Normal = 0
            NotSet = 0
            Default_TELTANOR = 0
            teltanorSSModeNormal = 0
            SS_ASSTANDARDSTATUSSTRIP = 0
            TELTANOR_MODE = 0
            Windows = 0
            System = 0
            SHOW = 0
            Status = 0
            stripeStatusMode = 0
            DisplaySavePrintCancel = 0
            ParentMode = 0
            NoVersions = 0
            ssSubformStatus = 0
            VERTICAL_STATUS_STRIP = 0

            Progress = 1
            ShowCustomProgressBar = 1
            AUTO_HIDE_PROGRESS_BAR = 1
            Startup = 1
            LogicProcessingMode = 1

            AllUpdateModes = 2
            UserSecurityAndDirtyFlag = 2
            CHANGE = 2
            EditPanel = 2

            ReportDesign = 3

            AutoNumber = 4
        End Enum

        ''' <summary>Look of a date picker: 0 the classic text box with a drop-down, 1 the new calendar control.</summary>
        Public Enum TELTANORDatePickerStyle
            Normal = 0
            Standard = 0
            dptNormal = 0
            Classic = 0
            Computer = 0
            Windows = 0
            ShortDate = 0
            ComboBox = 0
            DropDown = 0
            TELTANORDatePickerStyleText = 0

            NewControl = 1
            TELTANOR = 1
            Full = 1
            Rounded = 1
            dptCheck = 1
            UltraMonthCalendarDropDown = 1
            TELTANORDatePickerStyleCalendar = 1
        End Enum

        ''' <summary>Where a control's caption label sits: 0 left, 1 above, 2 right, 3 no label.</summary>
        Public Enum TELTANORCaptionlabelPosition
            Left = 0
            LeftCenter = 0
            LeftOfTextBox = 0
            TELTANORLeftOfControl = 0
            CaptionLabelPositionLeft = 0
            capsLabelOnLeft = 0
            teltanorLeft = 0
            [Default] = 0
            Automatic = 0

            Above = 1
            AboveOutside = 1
            Top = 1
            TopLeft = 1
            TELTANORLabelTopLeft = 1
            qcplAbove = 1
            teltanorCaptionLabelPosTop = 1

            Right = 2
            cpsRight = 2
            Far = 2

            None = 3
            Without = 3
            CaptionLabelNone = 3
            NotSet = 3
        End Enum

        ''' <summary>Whether a control grows to fit its text: 0 no, 1 yes.</summary>
        Public Enum TELTANORControlGrowToFitSpecs
            None = 0
            No = 0
            NoGrow = 0
            NoGrowToFit = 0
            DoNotGrow = 0
            Disabled = 0
            gtfNone = 0
            growNone = 0
            TELTANORControlGrowToFitNone = 0
            NotSet = 0
            ControlDefault = 0

            All = 1
        End Enum

        ''' <summary>
        ''' What a text box accepts: 0 any text, 1 digits only, 2 letters and digits, 3 letters
        ''' only, 4 upper case, 5 money, 6 a date.
        ''' </summary>
        Public Enum TELTANORTextSpec
            All = 0
            AllCharacters = 0
            AllCharactersAllowed = 0
            Any = 0
            AnyCharacter = 0
            teltanorAny = 0
            teltanorTextSpecAllChars = 0
            Text = 0
            [String] = 0
            STR = 0
            [Char] = 0
            Variable = 0
            RawText = 0
            Normal = 0
            [Default] = 0
            None = 0
            NotSet = 0
            qtsNone = 0
            textNone = 0
            PrintableCharactersOnly = 0

            Numeric = 1
            Numbers = 1
            NumbersOnly = 1
            textNumbers = 1
            Int = 1
            [Integer] = 1
            IntegersOnly = 1
            NonNegative_Integer = 1

            AlphaNumeric = 2
            ALPHA_NUMERIC = 2
            AlphaNumericCharactersOnly = 2

            Alphabetic = 3

            Uppercase_Phrase = 4
            ucsUppercaseDigitsAndSpaces = 4

            Money = 5

            DateSpec = 6
        End Enum

        ''' <summary>What a date box does with a bad date: 0 leave it, 1 blank it, 2 today, 3 alert.</summary>
        Public Enum TELTANORDateOnErrorSpecs
            LeaveAsIs = 0
            None = 0
            errNone = 0
            NotSet = 0
            [Nothing] = 0
            StayDoNotFix = 0
            TELTANORDoNothing = 0
            Original = 0

            BlankDate = 1
            ToBlank = 1

            Today = 2
            Current = 2

            Alert = 3
        End Enum

        ''' <summary>How a date is shown: every spelling used is MM/dd/yyyy.</summary>
        Public Enum TELTANORDateTimeFormat
            MMDDYYYY = 0
            American_Short = 0
            FourDigitYear = 0
            SlashDividers = 0
            TELTANORDateOnlyShort = 0
            USFormat = 0
            dtfShortDate = 0
            dtmMDY = 0
            fmtDate = 0
            Concise = 0
        End Enum

        ''' <summary>A person's sex as the HR records keep it.</summary>
        Public Enum GENDERINFO
            UNKNOWN = 0
            MALE = 1
            FEMALE = 2
        End Enum

        ''' <summary>The postal codes of the states (modGlobal.GetStateCodes lists the names).</summary>
        Public Enum STATES
            AL
            AK
            AZ
            AR
            CA
            CO
            CT
            DE
            DC
            FL
            GA
            HI
            ID
            IL
            [IN]
            IA
            KS
            KY
            LA
            [ME]
            MD
            MA
            MI
            MN
            MS
            [MO]
            MT
            NE
            NV
            NH
            NJ
            NM
            NY
            NC
            ND
            OH
            OK
            [OR]
            PA
            RI
            SC
            SD
            TN
            TX
            UT
            VT
            VA
            WA
            WV
            WI
            WY
        End Enum

    End Module

End Namespace
