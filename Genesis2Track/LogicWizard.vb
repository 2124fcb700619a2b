''' <summary>
''' Parses one logic-wizard file into fixed-size arrays. Reading the default property LogicBytes
''' loads and parses a file, and every other property reports the results of the latest parse. The
''' arrays are cleared and refilled in place, never reallocated, so an array obtained from a
''' property before a later parse shows the later file's values.
''' </summary>
Public Class LogicWizard

  ''' <summary>
  ''' This is the read offset into m_LogicBytes, shared by AddBytes, GetColor and ReadString. Each
  ''' read advances it, so the file is decoded strictly in the order the reads are made in ParseELB.
  ''' </summary>
  Dim ByteNumber As Long = 0
  Protected m_LogicBytes() As Byte        ' Holds the bytes extracted from the logic file.
  Protected m_TotalBytes As Integer       ' The index of the last byte in m_LogicBytes().
  Protected m_LogicFile As String         ' Holds the name of the logic file.
  ''' <summary>
  ''' The version words are read and stored. Every version is parsed with the same layout.
  ''' </summary>
  Protected m_MajorVersion As Integer     ' The major version of the logic wizard.
  Protected m_MinorVersion As Integer     ' The minor version of the logic wizard.
  Protected m_DataLength As Integer       ' The length of the data.
  Protected m_EOHPtr As Integer           ' The end of the header.
  Protected m_Checksum As Integer         ' The file's checksum.
  Protected m_Type As Integer             ' The type.
  Protected m_DescriptionLength As Integer ' The length of the description.
  Protected m_Description As String      ' The description.
  Protected m_TitleLength As Integer      ' The length of the logic's title.
  Protected m_Title As String            ' The logic's title.
  ''' <summary>
  ''' Despite the comment beside it, ParseELB uses this as the number of logic blocks to read, from
  ''' 0 to 4. A larger value raises InvalidDataException.
  ''' </summary>
  Protected m_ContainsLogic As Integer    ' Does this "wizard" really contain logic?
  Protected m_InvisibleLogic As Integer   ' Is this "wizard" invisible?
  Protected m_Clonable As Integer         ' Is this "wizard" clonable?
  Protected m_JUMPWord1 As Integer        ' Number of reserved words following JUMPWord1.
  Protected m_ReservedWord_N As Integer   ' Reserved word.
  ''' <summary>
  ''' The ten logic arrays below are parallel: index n holds the values of logic block n + 1. After
  ''' a parse, slots beyond m_ContainsLogic are 0, except in m_OutState, which keeps 240.
  ''' </summary>
  Protected m_SetMask(3) As Integer       ' Used in Logic
  Protected m_SetPattern(3) As Integer    ' Used in Logic
  Protected m_ClearMask(3) As Integer     ' Used in Logic
  Protected m_ClearPattern(3) As Integer  ' Used in Logic
  Protected m_StateMask(3) As Integer     ' Used in Logic
  Protected m_StatePattern(3) As Integer  ' Used in Logic
  Protected m_OutDelay(3) As Integer      ' Used in Logic
  Protected m_OutState(3) As Integer      ' Used in Logic
  Protected m_Flags(3) As Integer         ' Used in Logic
  Protected m_Timer(3) As Integer         ' Used in Logic
  ''' <summary>
  ''' Accepted range is up to 21. A larger value raises InvalidDataException.
  ''' </summary>
  Protected m_WizardSteps As Integer      ' The number of wizard steps, aka screens.
  ''' <summary>
  ''' Indexed by step number minus one.
  ''' </summary>
  Protected m_NumberOfObjects(20) As Integer ' Number of objects used in the wizard step.
  ''' <summary>
  ''' All two-dimensional object arrays below are indexed (step - 1, object - 1). Each dimension has
  ''' 21 slots, 0 to 20.
  ''' </summary>
  Protected m_ObjectType(20, 20) As Integer ' The object's type.
  Protected m_ObjectID(20, 20) As Integer ' The object's id.
  Protected m_ObjectTop(20, 20) As Integer ' The object's top coordinate.
  Protected m_ObjectLeft(20, 20) As Integer ' The object's left coordinate.
  Protected m_ObjectWidth(20, 20) As Integer ' The object's width.
  Protected m_ObjectHeight(20, 20) As Integer ' The object's height.
  Protected m_BorderStyle(20, 20) As Integer ' The object's border style.
  ''' <summary>
  ''' Holds only the second byte of the four-byte colour word, as returned by GetColor.
  ''' </summary>
  Protected m_BackColor(20, 20) As Integer ' The object's background color.
  Protected m_FontSize(20, 20) As Integer ' The object's font style.
  Protected m_Value(20, 20) As Integer    ' The object's value.
  Protected m_Invisible(20, 20) As Integer ' Is the object invisible?
  Protected m_Disabled(20, 20) As Integer ' Is the object disabled?
  Protected m_EncriptionType(20, 20) As Integer ' left over from painful file format changes.
  Protected m_ReservedWord_7(20, 20) As Integer ' Reserved words.
  Protected m_ReservedWord_8(20, 20) As Integer ' Reserved words.
  Protected m_JUMPWord2(20, 20) As Integer ' A reserved word specifying how many subsequent reserved words there are.
  ''' <summary>
  ''' Overwritten by every filler word, so it holds only the last one read. These reads exist to
  ''' step past the words counted by m_JUMPWord2.
  ''' </summary>
  Protected m_Filler As Integer           ' A reserved word that fills buckets.
  ''' <summary>
  ''' Caption and code lengths are byte counts in the file, read before the text they measure.
  ''' </summary>
  Protected m_CaptionLength(20, 20) As Integer ' The length of the object's caption.
  ''' <summary>
  ''' Stored after SimpleDecrypt, not as read from the file.
  ''' </summary>
  Protected m_ObjectCaption(20, 20) As String ' The object's caption.
  Protected m_ObjectCodeLength(20, 20) As Integer ' The length of the object's code.
  Protected m_ObjectCode(20, 20) As String ' The object's code.
  ' ObjectCode is unrefined code that defines the behavior of an object.


  '***************************************************************************************
  '* Name: LogicBytes(ByVal LogicFile As String)
  '* Class: Public property LogicWizard
  '* Purpose: Return an array of bytes that was extracted from the specified
  '*         logic file, and parse it.
  '* Called by: Any class needing the contents of a logic file.
  '* Calls: My.Computer.FileSystem.ReadAllBytes, ParseELB
  '* Variables:
  '*      Global:
  '*          m_LogicBytes()              in
  '*          m_TotalBytes                    in
  '*      Local:
  '*          none
  '* Date Created: by 3/13/2010
  '* Modification: The arrays were not being reset between the first and subsequent conversions.
  '*              Also, the array of bytes was being defined in the class and being redfined in
  '*              the called method.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input:
  '*          LogicFile - the full path, file name, and extension for the logic file.
  '* Returns:
  '*      Output: m_LogicBytes
  '* Modules Modified: None.
  '***************************************************************************************
  Default Public ReadOnly Property LogicBytes(ByVal LogicFile As String) As Byte()
    Get
      ' Zeroes the previous buffer before replacing it. That buffer is the same array returned by
      ' the previous call, so a caller still holding it sees all zeros afterwards.
      If Not m_LogicBytes Is Nothing Then
        Dim i As Integer
        For i = 0 To m_LogicBytes.GetUpperBound(0)
          m_LogicBytes(i) = 0
        Next
      End If
      ' A missing or unreadable file raises an I/O exception here, before ParseELB runs, so the
      ' values from the previous parse remain.
      m_LogicBytes = My.Computer.FileSystem.ReadAllBytes(LogicFile)
      ' This is the last valid index, not the length. A 100-byte file gives 99, and an empty file
      ' gives -1, which makes the first read fail.
      m_TotalBytes = m_LogicBytes.GetUpperBound(0)
      ' Every access with a file name reloads and reparses that file, even when it is the same
      ' file as before.
      ParseELB()
      ' Returns the internal buffer, not a copy.
      Return m_LogicBytes
    End Get
  End Property


  '***************************************************************************************
  '* Name: Description
  '* Class: Public property LogicWizard
  '* Purpose: Return the description read from the logic file.
  '* Called by: Any class needing the description.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_Description                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_Description
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property Description() As String
    Get
      ' Nothing until the first file has been parsed.
      Return m_Description
    End Get
  End Property

  '***************************************************************************************
  '* Name: Title
  '* Class: Public property LogicWizard
  '* Purpose: Return the title read from the logic file.
  '* Called by: Any class needing the title.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_Title                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_Title
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property Title() As String
    Get
      Return m_Title
    End Get
  End Property


  '***************************************************************************************
  '* Name: ContainsLogic
  '* Class: Public property LogicWizard
  '* Purpose: Return whether the logic file contains logic.
  '* Called by: Any class needing the value.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_ContainsLogic                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_ContainsLogic
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property ContainsLogic() As Integer
    Get
      ' This is the logic block count (0 to 4), not a true/false flag.
      Return m_ContainsLogic
    End Get
  End Property

  '***************************************************************************************
  '* Name: InvisibleLogic
  '* Class: Public property LogicWizard
  '* Purpose: Return whether the logic is invisible.
  '* Called by: Any class needing the value.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_InvisibleLogic                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_InvisibleLogic
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property InvisibleLogic() As Integer
    Get
      Return m_InvisibleLogic
    End Get
  End Property

  '***************************************************************************************
  '* Name: Clonable
  '* Class: Public property LogicWizard
  '* Purpose: Return whether the logic is clonable.
  '* Called by: Any class needing the value.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_Clonable                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_Clonable
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property Clonable() As Integer
    Get
      Return m_Clonable
    End Get
  End Property

  '***************************************************************************************
  '* Name: SetMask
  '* Class: Public property LogicWizard
  '* Purpose: Return the set masks read from the logic file.
  '* Called by: Any class needing the values.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_SetMask                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_SetMask
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property SetMask() As Integer()
    Get
      ' Returns the internal four-element array, and element n belongs to logic block n + 1. A
      ' caller writing into it changes the stored values until the next parse.
      Return m_SetMask
    End Get
  End Property

  '***************************************************************************************
  '* Name: SetPattern
  '* Class: Public property LogicWizard
  '* Purpose: Return the set patterns read from the logic file.
  '* Called by: Any class needing the values.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_SetPattern                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_SetPattern
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property SetPattern() As Integer()
    Get
      Return m_SetPattern
    End Get
  End Property

  '***************************************************************************************
  '* Name: ClearMask
  '* Class: Public property LogicWizard
  '* Purpose: Return the clear masks read from the logic file.
  '* Called by: Any class needing the values.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_ClearMask                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_ClearMask
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property ClearMask() As Integer()
    Get
      Return m_ClearMask
    End Get
  End Property

  '***************************************************************************************
  '* Name: ClearPattern
  '* Class: Public property LogicWizard
  '* Purpose: Return the clear patterns read from the logic file.
  '* Called by: Any class needing the values.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_ClearPattern                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_ClearPattern
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property ClearPattern() As Integer()
    Get
      Return m_ClearPattern
    End Get
  End Property


  '***************************************************************************************
  '* Name: StateMask
  '* Class: Public property LogicWizard
  '* Purpose: Return the state masks read from the logic file.
  '* Called by: Any class needing the values.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_StateMask                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_StateMask
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property StateMask() As Integer()
    Get
      Return m_StateMask
    End Get
  End Property

  '***************************************************************************************
  '* Name: StatePattern
  '* Class: Public property LogicWizard
  '* Purpose: Return the state patterns read from the logic file.
  '* Called by: Any class needing the values.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_StatePattern                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_StatePattern
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property StatePattern() As Integer()
    Get
      Return m_StatePattern
    End Get
  End Property

  '***************************************************************************************
  '* Name: OutDelay
  '* Class: Public property LogicWizard
  '* Purpose: Return the output delays read from the logic file.
  '* Called by: Any class needing the values.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_OutDelay                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_OutDelay
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property OutDelay() As Integer()
    Get
      Return m_OutDelay
    End Get
  End Property

  '***************************************************************************************
  '* Name: OutState
  '* Class: Public property LogicWizard
  '* Purpose: Return the output states read from the logic file.
  '* Called by: Any class needing the values.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_OutState                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_OutState
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property OutState() As Integer()
    Get
      ' Elements past the last logic block read from the file hold 240, set before parsing.
      Return m_OutState
    End Get
  End Property

  '***************************************************************************************
  '* Name: Flags
  '* Class: Public property LogicWizard
  '* Purpose: Return the flags read from the logic file.
  '* Called by: Any class needing the values.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_Flags                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_Flags
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property Flags() As Integer()
    Get
      Return m_Flags
    End Get
  End Property

  '***************************************************************************************
  '* Name: Timer
  '* Class: Public property LogicWizard
  '* Purpose: Return the timers read from the logic file.
  '* Called by: Any class needing the values.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_Timer                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_Timer
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property Timer() As Integer()
    Get
      Return m_Timer
    End Get
  End Property

  '***************************************************************************************
  '* Name: WizardSteps
  '* Class: Public property LogicWizard
  '* Purpose: Return the number of wizard steps read from the logic file.
  '* Called by: Any class needing the value.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_WizardSteps                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_WizardSteps
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property WizardSteps() As Integer
    Get
      ' The object arrays hold data only in rows 0 to WizardSteps - 1.
      Return m_WizardSteps
    End Get
  End Property

  '***************************************************************************************
  '* Name: NumberOfObjects
  '* Class: Public property LogicWizard
  '* Purpose: Return the number of objects on each wizard step.
  '* Called by: Any class needing the values.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_NumberOfObjects                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_NumberOfObjects
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property NumberOfObjects() As Integer()
    Get
      ' Element n is the object count of step n + 1.
      Return m_NumberOfObjects
    End Get
  End Property

  '***************************************************************************************
  '* Name: ObjectType
  '* Class: Public property LogicWizard
  '* Purpose: Return the objects' types.
  '* Called by: Any class needing the values.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_ObjectType                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_ObjectType
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property ObjectType() As Integer(,)
    Get
      ' Indexed (step - 1, object - 1). Entries beyond a step's object count are 0.
      Return m_ObjectType
    End Get
  End Property

  '***************************************************************************************
  '* Name: ObjectID
  '* Class: Public property LogicWizard
  '* Purpose: Return the objects' ids.
  '* Called by: Any class needing the values.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_ObjectID                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_ObjectID
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property ObjectID() As Integer(,)
    Get
      Return m_ObjectID
    End Get
  End Property

  '***************************************************************************************
  '* Name: ObjectTop
  '* Class: Public property LogicWizard
  '* Purpose: Return the objects' top coordinates.
  '* Called by: Any class needing the values.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_ObjectTop                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_ObjectTop
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property ObjectTop() As Integer(,)
    Get
      Return m_ObjectTop
    End Get
  End Property

  '***************************************************************************************
  '* Name: ObjectLeft
  '* Class: Public property LogicWizard
  '* Purpose: Return the objects' left coordinates.
  '* Called by: Any class needing the values.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_ObjectLeft                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_ObjectLeft
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property ObjectLeft() As Integer(,)
    Get
      Return m_ObjectLeft
    End Get
  End Property

  '***************************************************************************************
  '* Name: ObjectWidth
  '* Class: Public property LogicWizard
  '* Purpose: Return the objects' widths.
  '* Called by: Any class needing the values.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_ObjectWidth                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_ObjectWidth
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property ObjectWidth() As Integer(,)
    Get
      Return m_ObjectWidth
    End Get
  End Property

  '***************************************************************************************
  '* Name: ObjectHeight
  '* Class: Public property LogicWizard
  '* Purpose: Return the objects' heights.
  '* Called by: Any class needing the values.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_ObjectHeight                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_ObjectHeight
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property ObjectHeight() As Integer(,)
    Get
      Return m_ObjectHeight
    End Get
  End Property

  '***************************************************************************************
  '* Name: BordStyle
  '* Class: Public property LogicWizard
  '* Purpose: Return the objects' border styles.
  '* Called by: Any class needing the values.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_BorderStyle                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_BorderStyle
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property BordStyle() As Integer(,)
    Get
      Return m_BorderStyle
    End Get
  End Property

  '***************************************************************************************
  '* Name: BackColor
  '* Class: Public property LogicWizard
  '* Purpose: Return the objects' background colors.
  '* Called by: Any class needing the values.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_BackColor                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_BackColor
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property BackColor() As Integer(,)
    Get
      ' Each value is the single byte kept by GetColor, so it lies in 0 to 255.
      Return m_BackColor
    End Get
  End Property

  '***************************************************************************************
  '* Name: FontSize
  '* Class: Public property LogicWizard
  '* Purpose: Return the objects' font sizes.
  '* Called by: Any class needing the values.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_FontSize                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_FontSize
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property FontSize() As Integer(,)
    Get
      Return m_FontSize
    End Get
  End Property

  '***************************************************************************************
  '* Name: Value
  '* Class: Public property LogicWizard
  '* Purpose: Return the objects' values.
  '* Called by: Any class needing the values.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_Value                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_Value
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property Value() As Integer(,)
    Get
      Return m_Value
    End Get
  End Property

  '***************************************************************************************
  '* Name: Invisible
  '* Class: Public property LogicWizard
  '* Purpose: Return whether each object is invisible.
  '* Called by: Any class needing the values.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_Invisible                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_Invisible
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property Invisible() As Integer(,)
    Get
      Return m_Invisible
    End Get
  End Property

  '***************************************************************************************
  '* Name: Disabled
  '* Class: Public property LogicWizard
  '* Purpose: Return whether each object is disabled.
  '* Called by: Any class needing the values.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_Disabled                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_Disabled
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property Disabled() As Integer(,)
    Get
      Return m_Disabled
    End Get
  End Property

  '***************************************************************************************
  '* Name: EncriptionType
  '* Class: Public property LogicWizard
  '* Purpose: Return the objects' encryption types.
  '* Called by: Any class needing the values.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_EncriptionType                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_EncriptionType
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property EncriptionType() As Integer(,)
    Get
      Return m_EncriptionType
    End Get
  End Property

  '***************************************************************************************
  '* Name: ObjectCaption
  '* Class: Public property LogicWizard
  '* Purpose: Return the objects' decrypted captions.
  '* Called by: Any class needing the values.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_ObjectCaption                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_ObjectCaption
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property ObjectCaption() As String(,)
    Get
      ' Entries past a step's object count are Nothing, not empty strings.
      Return m_ObjectCaption
    End Get
  End Property

  '***************************************************************************************
  '* Name: ObjectCode
  '* Class: Public property LogicWizard
  '* Purpose: Return the objects' decrypted code.
  '* Called by: Any class needing the values.
  '* Calls: None.
  '* Variables:
  '*      Global:
  '*          m_ObjectCode                     in
  '*      Local:
  '*          none
  '* Date Created: By 3/16/2010
  '* Modification: None.
  '* Comments: None.
  '***************************************************************************************
  '* Parameters
  '*      Input: none
  '*      Returns: m_ObjectCode
  '* Modules Modified: None.
  '***************************************************************************************
  Public ReadOnly Property ObjectCode() As String(,)
    Get
      Return m_ObjectCode
    End Get
  End Property

  ''' <summary>
  ''' Decodes m_LogicBytes from the start in one pass, in this order of four-byte words: major
  ''' version, minor version, data length, end-of-header pointer, checksum and type. Then come the
  ''' description length and text, the title length and text, the logic block count, the invisible
  ''' and clonable words, a reserved-word count and its words, ten words per logic block, and the
  ''' step count. Last come each step's object count and objects. Any read past the last byte raises
  ''' InvalidDataException, and the fields already read keep their new values.
  ''' </summary>
  Private Sub ParseELB()
    ' Purpose: Parse the contents of the logic wizard (m_LogicBytes).
    ' Input: m_LogicBytes.
    ' Output: The values of the logic wizard.
    ' Called: By LogicBytes.
    ' Modules Modified: None.
    ' Re-initialize the arrays.
    Array.Clear(m_SetMask, 0, 4)
    Array.Clear(m_SetPattern, 0, 4)
    Array.Clear(m_ClearMask, 0, 4)
    Array.Clear(m_ClearPattern, 0, 4)
    Array.Clear(m_StateMask, 0, 4)
    Array.Clear(m_StatePattern, 0, 4)
    Array.Clear(m_OutDelay, 0, 4)
    Array.Clear(m_OutState, 0, 4)
    Array.Clear(m_Flags, 0, 4)
    Array.Clear(m_Timer, 0, 4)
    Array.Clear(m_NumberOfObjects, 0, 21)
    ' The object arrays have 21 by 21 slots (0 to 20), so both loops run to 20 inclusive to clear
    ' all of them.
    For intStepIndex As Integer = 0 To 20
      For intObjectIndex As Integer = 0 To 20
        m_ObjectType(intStepIndex, intObjectIndex) = 0
        m_ObjectID(intStepIndex, intObjectIndex) = 0
        m_ObjectTop(intStepIndex, intObjectIndex) = 0
        m_ObjectLeft(intStepIndex, intObjectIndex) = 0
        m_ObjectWidth(intStepIndex, intObjectIndex) = 0
        m_ObjectHeight(intStepIndex, intObjectIndex) = 0
        m_BorderStyle(intStepIndex, intObjectIndex) = 0
        m_BackColor(intStepIndex, intObjectIndex) = 0
        m_FontSize(intStepIndex, intObjectIndex) = 0
        m_Value(intStepIndex, intObjectIndex) = 0
        m_Invisible(intStepIndex, intObjectIndex) = 0
        m_Disabled(intStepIndex, intObjectIndex) = 0
        m_EncriptionType(intStepIndex, intObjectIndex) = 0
        m_CaptionLength(intStepIndex, intObjectIndex) = 0
        ' Nothing rather than "", so an unused slot can be told apart from an object whose caption
        ' has length 0.
        m_ObjectCaption(intStepIndex, intObjectIndex) = Nothing
        m_ObjectCodeLength(intStepIndex, intObjectIndex) = 0
        m_ObjectCode(intStepIndex, intObjectIndex) = Nothing
      Next
    Next
    ' Must be reset before the first read. Without it, a second file would be read from the offset
    ' where the previous one ended.
    ByteNumber = 0
    ' Set every output high before doing anything.
    For i As Integer = 0 To 3
      ' This loop comes after the Array.Clear calls, which would otherwise zero it. Only logic
      ' blocks present in the file overwrite their entry, so blocks beyond m_ContainsLogic keep
      ' 240.
      m_OutState(i) = 240
    Next
    ' Parse the ELB and load the values into the working arrays.
    m_MajorVersion = AddBytes() ' The major version of the logic wizard.
    ' The header words are read in file order. Inserting, removing or reordering any read here
    ' shifts every later field.
    m_MinorVersion = AddBytes() ' The minor version of the logic wizard.
    m_DataLength = AddBytes() ' The length of the data.
    ' The parse does not seek to this pointer. The reads that follow continue directly from the
    ' current offset.
    m_EOHPtr = AddBytes() ' The end of the header.
    m_Checksum = AddBytes() ' The file's checksum.
    m_Type = AddBytes() ' The type.
    m_DescriptionLength = AddBytes() ' The length of the description.
    ' ReadString consumes exactly m_DescriptionLength bytes. A length of 0 gives "" and leaves the
    ' offset unchanged.
    m_Description = ReadString(m_DescriptionLength) ' The description.
    m_TitleLength = AddBytes() ' The length of the title.
    m_Title = ReadString(m_TitleLength) ' The title.
    m_ContainsLogic = AddBytes() ' Does this "wizard" really contain logic?
    m_InvisibleLogic = AddBytes() ' Is this "wizard" invisible?
    m_Clonable = AddBytes() ' Is this "wizard" clonable?
    ' The words counted here are consumed only to reach the logic blocks. A count of 0 or less
    ' reads none.
    m_JUMPWord1 = AddBytes() ' Number of reserved words following JUMPWord1.
    For i As Integer = 1 To m_JUMPWord1
      m_ReservedWord_N = AddBytes() ' Reserved word.
    Next
    ' Read the Logic data.
    If m_ContainsLogic > m_SetMask.Length Then
      ' Checked before the loop, so a count over 4 fails with this message rather than an
      ' IndexOutOfRangeException part way through the blocks.
      Throw New System.IO.InvalidDataException("The logic file contains more logic blocks than are supported.")
    End If
    ' Each logic block is exactly ten words (40 bytes) in this fixed order. For example, two
    ' blocks take 80 bytes after the reserved words.
    For x As Integer = 1 To m_ContainsLogic
      m_SetMask(x - 1) = AddBytes() ' Set mask.
      m_SetPattern(x - 1) = AddBytes() ' Set pattern.
      m_ClearMask(x - 1) = AddBytes() ' Clear mask.
      m_ClearPattern(x - 1) = AddBytes() ' Clear pattern.
      m_StateMask(x - 1) = AddBytes() ' State mask.
      m_StatePattern(x - 1) = AddBytes() ' State pattern.
      m_OutDelay(x - 1) = AddBytes() ' Output delay.
      m_OutState(x - 1) = AddBytes() ' Output state.
      m_Flags(x - 1) = AddBytes() ' Flags.
      m_Timer(x - 1) = AddBytes() ' Timer.
    Next
    m_WizardSteps = AddBytes() ' Number of wizard steps.
    If m_WizardSteps > m_NumberOfObjects.Length Then
      ' The limit is 21 steps because m_NumberOfObjects has slots 0 to 20.
      Throw New System.IO.InvalidDataException("The logic file contains more wizard steps than are supported.")
    End If
    ' Read the logic wizard's wizard steps.
    For [Step] As Integer = 1 To m_WizardSteps
      m_NumberOfObjects([Step] - 1) = AddBytes() ' Number of objects on the step.
      ' Checked right after reading the count and before any object of this step is read, so no
      ' slot is written out of range. The limit is 21 objects per step.
      If m_NumberOfObjects([Step] - 1) > m_ObjectType.GetLength(1) Then
        Throw New System.IO.InvalidDataException("The logic file contains more objects on a wizard step than are supported.")
      End If
      ' Read the objects for the step.
      For Obj As Integer = 1 To m_NumberOfObjects([Step] - 1)
        ' Each object begins with 16 fixed words (64 bytes), ending with JUMPWord2. Then come that
        ' many filler words, the caption length and caption, and the code length and code. For
        ' example, an object with JUMPWord2 = 2, a 5-byte caption and no code takes 64 + 8 + 4 + 5
        ' + 4 = 85 bytes.
        m_ObjectType([Step] - 1, Obj - 1) = AddBytes() ' Object type
        m_ObjectID([Step] - 1, Obj - 1) = AddBytes() ' Object id
        m_ObjectTop([Step] - 1, Obj - 1) = AddBytes() ' Object top
        m_ObjectLeft([Step] - 1, Obj - 1) = AddBytes() ' Object left
        m_ObjectWidth([Step] - 1, Obj - 1) = AddBytes() ' Object width
        m_ObjectHeight([Step] - 1, Obj - 1) = AddBytes() ' Object height
        m_BorderStyle([Step] - 1, Obj - 1) = AddBytes() ' Object border style
        ' The colour word is read with GetColor, not AddBytes. It still consumes four bytes but
        ' keeps only one of them.
        m_BackColor([Step] - 1, Obj - 1) = GetColor() ' Object back color
        m_FontSize([Step] - 1, Obj - 1) = AddBytes() ' Object font style/size
        m_Value([Step] - 1, Obj - 1) = AddBytes() ' Object value
        m_Invisible([Step] - 1, Obj - 1) = AddBytes() ' Is object invisible?
        m_Disabled([Step] - 1, Obj - 1) = AddBytes() ' Is object disabled?
        m_EncriptionType([Step] - 1, Obj - 1) = AddBytes() ' Always 0
        m_ReservedWord_7([Step] - 1, Obj - 1) = AddBytes() ' Reserved word #7
        m_ReservedWord_8([Step] - 1, Obj - 1) = AddBytes() ' Reserved word #8
        m_JUMPWord2([Step] - 1, Obj - 1) = AddBytes() ' Reserved word JUMPWord2 specifies the number of reserved words following it.
        For i As Integer = 1 To m_JUMPWord2([Step] - 1, Obj - 1)
          m_Filler = AddBytes() ' A filler reserved word to fill the bucket.
        Next
        m_CaptionLength([Step] - 1, Obj - 1) = AddBytes()  ' Length of object caption
        m_ObjectCaption([Step] - 1, Obj - 1) = ReadString(m_CaptionLength([Step] - 1, Obj - 1)) ' Object caption
        ' SimpleDecrypt returns one character per input character, so the caption keeps the length
        ' read from the file.
        m_ObjectCaption([Step] - 1, Obj - 1) = SimpleDecrypt(m_ObjectCaption([Step] - 1, Obj - 1)) ' Decrypt the caption.
        m_ObjectCodeLength([Step] - 1, Obj - 1) = AddBytes() ' Length of object code
        m_ObjectCode([Step] - 1, Obj - 1) = ReadString(m_ObjectCodeLength([Step] - 1, Obj - 1)) ' Object code
        m_ObjectCode([Step] - 1, Obj - 1) = SimpleDecrypt(m_ObjectCode([Step] - 1, Obj - 1)) ' Decrypt the code.
      Next
    Next
  End Sub

  ''' <summary>
  ''' Reads one four-byte little-endian word at the current offset and advances the offset by 4. For
  ''' example, the bytes 01 02 00 00 give 1 + 2 * 256 = 513.
  ''' </summary>
  Private Function AddBytes() As Long
    ' Purpose: Add four bytes together to build a long integer value.
    ' Input: The global array of bytes (m_LogicBytes).
    ' Output: Aggregate Integer value.
    ' Called: From ParseELB.
    ' Modules Modified: None.
    If ByteNumber + 3 > m_TotalBytes Then
      ' Out of bytes.
      Throw New System.IO.InvalidDataException("The logic file ended unexpectedly.")
    End If
    ' The lowest-addressed byte is the least significant.
    Dim ULng As Long = CInt(m_LogicBytes(ByteNumber)) Or (CInt(m_LogicBytes(ByteNumber + 1)) << 8) Or _
        (CInt(m_LogicBytes(ByteNumber + 2)) << 16) Or _
        (CInt(m_LogicBytes(ByteNumber + 3)) << 24)
    ByteNumber = ByteNumber + 4
    Return ULng
  End Function

  Private Function ReadString(ByVal ByteCount As Integer) As String
    ' Purpose: Add remaining bytes together to build a string value.
    ' Input: The global array of bytes (m_LogicBytes).
    ' Output: Aggregate String value.
    ' Called: From ParseELB.
    ' Modules Modified: None.
    Dim intChar As Integer
    Dim strString As String = ""
    ' The string needs bytes ByteNumber to ByteNumber + ByteCount - 1. With a 10-byte file
    ' (m_TotalBytes 9) and offset 6, a count of 4 passes (6 + 4 - 1 = 9) and a count of 5 fails. A
    ' negative count also fails.
    If ByteCount < 0 OrElse ByteNumber + ByteCount - 1 > m_TotalBytes Then
      ' Out of bytes.
      Throw New System.IO.InvalidDataException("The logic file ended unexpectedly.")
    End If
    For intChar = 0 To ByteCount - 1
      ' Chr converts each byte separately, one character per byte. Characters for values above 127
      ' depend on the current ANSI code page.
      strString = strString & Chr(m_LogicBytes(ByteNumber + intChar))
    Next
    ByteNumber = ByteNumber + ByteCount
    Return strString
  End Function

  ''' <summary>
  ''' Consumes one four-byte word like AddBytes, but returns only its second byte. For example, the
  ''' bytes 10 20 30 40 return 20.
  ''' </summary>
  Private Function GetColor() As Long
    ' Purpose: Get the color associated with an object's background.
    ' Input: The global array of bytes (m_LogicBytes).
    ' Output: Aggregate Integer value.
    ' Called: From ParseELB.
    ' Modules Modified: None.
    If ByteNumber + 3 > m_TotalBytes Then
      ' Out of bytes.
      Throw New System.IO.InvalidDataException("The logic file ended unexpectedly.")
    End If
    ' The bytes at offsets 0, 2 and 3 of the word are skipped, so the result lies in 0 to 255.
    Dim ULng As Long = m_LogicBytes(ByteNumber + 1)
    ' Advances by the full four bytes even though one is used, so every later field stays aligned.
    ByteNumber = ByteNumber + 4
    Return ULng
  End Function

  '*************************************************************************************************************************************************
  '* Name:    SimpleDecrypt(ByVal data As String) 
  '* Type:    String 
  '* Purpose: Decrypt an expression or a caption. 
  '* Called:  By ParseELB.
  '* Input:   An encrypted string. 
  '* Output:  A decrypted string. 
  '* Date Created: Before 4/20/2010.
  '* Modification: None. 
  '*************************************************************************************************************************************************
  Function SimpleDecrypt(ByVal data As String) As String
    Dim bytKey() As Byte = {&H0, &H0, &H0, &H0, &H0, &H0, &H0} ' The decryption key (placeholder)
    Dim i As Long ' Loop counter
    Dim bytKeyIndex As Byte ' Pointer to the next byte in the key
    ' The first character is XORed with key element 4. After that, each decoded character selects
    ' the key element used for the next one.
    bytKeyIndex = bytKey(4)
    Dim ReturnString As String = ""
    For i = 1 To Len(data)
      ' Asc reverses the Chr used in ReadString, so the XOR works on the original byte value. The
      ' output has exactly one character per input character.
      ReturnString = ReturnString & _
         Chr(Asc(Mid$(data, i, 1)) Xor bytKeyIndex)
      ' The next key element is chosen by the decoded character code Mod 6, so after the first
      ' character only elements 0 to 5 are reached. For example, a decoded code of 65 selects
      ' element 5, because 65 Mod 6 = 5. The choice depends on the decoded text, so each character
      ' can only be decoded after the one before it, and a string must always be processed from
      ' its first character.
      bytKeyIndex = bytKey((Asc(Mid$(data, i, 1)) Xor bytKeyIndex) Mod 6)
    Next i
    Return ReturnString
  End Function 'SimpleDecrypt

End Class
