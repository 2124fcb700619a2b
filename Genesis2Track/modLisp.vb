Option Strict On

Module modLisp
    Public Log As String

#Region "Variables"

    ''' <summary>
    ''' These three arrays are parallel, so one index refers to the same symbol's name, value and
    ''' callback flag.
    ''' </summary>
    Private SymbolTableName(4000) As String 'Symbol Table field 1 (name)
    Private SymbolTableValue(4000) As String 'Symbol Table field 2 (value)
    Private SymbolTableCallbacks(4000) As Int32 'Symbol Table field 3 (callbacks)
    Private SymbolTableLen As Int32 'Symbol Table pointer
    ''' <summary>
    ''' Holds saved parameter values during user function calls. It is shared by all nesting levels.
    ''' </summary>
    Private memStack(4096) As String
    Private memStackPtr As Int32 'Stack pointer
    Private FunTableName(4096) As String
    Private FunTableArgs(4096) As String
    Private FunTableBody(4096) As String
    Private FunTableSize As Int32 '# of functions defined
    Private lsp_level As Int32
    Private halt As Boolean
#End Region

#Region "Public"

    ''' <summary>
    ''' Only wizard actions, dialogs and callbacks check this flag. Evaluation itself keeps running,
    ''' including loops.
    ''' </summary>
    Public Sub lisp_halt()
        halt = True
    End Sub

    Public Sub reset_lisp_machine()
        Dim i As Int32

        halt = False
        lsp_level = 0

        ' The loop runs up to and including SymbolTableLen, so that slot is cleared too.
        For i = 0 To SymbolTableLen 'Reset symbol table
            SymbolTableName(i) = ""
            SymbolTableValue(i) = ""
            SymbolTableCallbacks(i) = 0
        Next

        memStackPtr = 0 'Reset stack pointer
        FunTableSize = 0 'Reset function table
        SymbolTableLen = 0 'Reset symbol table
        Log = ""

        ' car and cdr are user functions, so they are defined again after the function table is
        ' cleared.
        eval("(defun car (x) (first x))")
        eval("(defun cdr (x) (rest x))")
    End Sub

    Public Function eval(ByVal list As String) As String
        Dim fail As Boolean
        Dim check As String

        lsp_level += 1
        ' Line breaks and tabs become spaces, because first and rest split only on spaces.
        list = Replace(list, vbCrLf, " ")
        list = Replace(list, vbTab, " ")

        ' atom looks only at the first character, so leading spaces have to be removed before it
        ' is called.
        While Mid(list, 1, 1) = " " ' Strip leading spaces
            list = Mid(list, 2)
        End While

        ' Every expression evaluated, nested ones included, is appended here. The log keeps
        ' growing until reset_lisp_machine.
        Log = Log + list + vbCrLf

        If atom(list) = "T" Then
            'If it's an atom, then look up symbol in symbol table
            'If not found, then return it as a number or string
            fail = getSymbol(list, check)
            If fail = False Then
                ' An unbound atom evaluates to itself, so numbers and strings need no quoting.
                eval = list
            Else
                eval = check
            End If
        Else
            'If it's a list, run funcall on the list
            eval = funcall(first(list), rest(list))
        End If

        lsp_level -= 1
    End Function

    'API
    Public Function RegisterCallback(ByVal symbol As String, ByVal FunPtr As Int32) As Boolean
        Dim ptr As Int32
        Dim sym_found As Boolean

        ptr = 0

        ' Only a symbol that is already in the table can get a callback, so it must be set with
        ' setq first. Otherwise this returns False. A zero FunPtr turns the callback off.
        While sym_found = False And ptr < SymbolTableLen
            If SymbolTableName(ptr) = symbol Then
                sym_found = True
                SymbolTableCallbacks(ptr) = FunPtr
            End If
            ptr += 1
        End While

        RegisterCallback = sym_found
    End Function

#End Region

#Region "Public Functions"

    Private Function first(ByVal list As String) As String
        Dim level As Int32
        Dim i As Int32
        Dim flag As Boolean

        lsp_level += 1

        level = 0
        flag = False
        ' Scanning starts at 2 to skip the opening parenthesis. Parentheses nested inside an
        ' element do not end it, so first of ((a b) c) is (a b).
        For i = 2 To Len(list)
            If Mid$(list, i, 1) = "(" Then
                level = level + 1
            End If
            If (Mid$(list, i, 1) = " " Or Mid$(list, i, 1) = ")") And level = 0 Then
                flag = True
            End If
            If Mid$(list, i, 1) = ")" Then
                level = level - 1
            End If

            If flag = False Then
                first = first + Mid$(list, i, 1)
            End If
        Next

        ' An empty list has no first element, so NIL is returned.
        If first = "" Then
            first = "NIL"
        End If


        lsp_level -= 1
    End Function

    Private Function atom(ByVal element As String) As String
        lsp_level += 1

        If Mid(element, 1, 1) = "(" Then
            atom = "NIL"
        Else
            atom = "T"
        End If

        lsp_level -= 1
    End Function

#Region "Exception Candidates"
    Private Function rest(ByVal l As String) As String
        Dim i, level As Int32
        Dim stmp As String
        Dim okay As Boolean

        lsp_level += 1

        level = 0
        okay = False

        For i = 2 To Len(l)
            If okay = True Then
                stmp = stmp + Mid(l, i, 1)
            End If
            If Mid(l, i, 1) = "(" Then
                level = level + 1
            End If
            If (Mid(l, i, 1) = " " Or Mid(l, i, 1) = ")") And level = 0 Then
                okay = True
            End If
            If Mid(l, i, 1) = ")" Then
                level = level - 1
            End If
        Next

        While Mid(stmp, 1, 1) = " "
            stmp = Mid(stmp, 2)
        End While


        If stmp = "" Then
            stmp = "()"
        Else
            ' The remaining text already ends with the list's closing parenthesis, so only the
            ' opening one is added back. rest of (a b c) is (b c), and rest of (a) is ().
            stmp = "(" + stmp
        End If

        rest = stmp

        lsp_level -= 1
    End Function

    Private Function list(ByVal atom As String) As String
        lsp_level += 1

        list = "(" + atom + ")"

        lsp_level -= 1
    End Function
#End Region

    Private Function funcall(ByVal Fun As String, ByVal l As String) As String
        Dim var_name, val_Renamed As String
        Dim arg_list, arg_val As String
        Dim ptr As Int32
        Dim sym_ptr As Int32 'Symbol pointer

        lsp_level += 1

        'Look for subroutine name in function table
        'If found, then save pointer
        sym_ptr = -1
        ptr = 0
        While sym_ptr = -1 And ptr < FunTableSize
            ' User functions are searched before the built-ins, so a defun with a built-in's name,
            ' such as setq, overrides it.
            If FunTableName(ptr) = Fun Then sym_ptr = ptr
            ptr += 1
        End While

        'If name is found, perform function call
        If sym_ptr <> -1 Then
            arg_list = FunTableArgs(sym_ptr)

            'Iterate through list
            var_name = first(arg_list)
            ' Every argument is evaluated before any parameter is bound, so an argument that names
            ' a parameter gets the caller's value. One argument past the last parameter is also
            ' evaluated, and its value is not bound.
            Dim arg_vals As New List(Of String)
            Dim names As String = arg_list
            Do
                arg_vals.Add(eval(first(l)))
                l = rest(l)
                If first(names) = "NIL" Then Exit Do
                names = rest(names)
            Loop
            val_Renamed = arg_vals(0)
            ptr = 1
            ' Binding stops at the first missing parameter name. A parameter with no matching
            ' argument is bound to NIL.
            While var_name <> "NIL"
                'Save variable name into stack
                arg_val = eval(var_name)
                ' Save the parameter's current value before binding it, so variables are
                ' dynamically scoped and are put back after the body runs. If the name was
                ' unbound, eval returns the name itself, so after the call the name is left bound
                ' to its own text.
                push(arg_val)

                setSymbol(var_name, val_Renamed)

                arg_list = rest(arg_list)

                var_name = first(arg_list)
                val_Renamed = arg_vals(ptr)

                ptr += 1
            End While

            funcall = eval(FunTableBody(sym_ptr))

            arg_list = FunTableArgs(sym_ptr) 'So we can iterate backwards
            'Iterate in reverse order to avoid losing pointer
            ptr -= 2

            ' Restore parameters in reverse because the shared stack is last-in, first-out. The
            ' loop above leaves ptr at the number of bound parameters plus one, so subtracting two
            ' gives the index of the last bound one. For example, two bound parameters leave ptr
            ' at 3, and restoring starts at nth 1. Exactly as many pops as pushes happen, which
            ' keeps nested calls balanced.
            var_name = nth(CStr(ptr), arg_list)
            While ptr >= 0
                ptr -= 1
                'Pop variable value out of stack
                val_Renamed = pop()

                setSymbol(var_name, val_Renamed)
                var_name = nth(CStr(ptr), arg_list)
            End While
        Else
            'Else, check if it's a built-in subroutine
            If Fun = "setq" Then
                ' The symbol name is not evaluated. Only the value expression is.
                funcall = setq(first(l), rest(l))
            ElseIf Fun = "first" Then
                funcall = first(eval(first(l)))
            ElseIf Fun = "rest" Then
                funcall = rest(eval(first(l)))
            ElseIf Fun = "list" Then
                funcall = list(eval(first(l)))
            ElseIf Fun = "nth" Then
                funcall = nth(first(l), eval(first(rest(l))))
            ElseIf Fun = "eval" Then
                ' The argument list itself is run as the call, and the arguments are not evaluated
                ' first. (eval f a) runs (f a).
                funcall = eval(l)
            ElseIf Fun = "funcall" Then
                ' The function name is taken literally, not evaluated.
                funcall = funcall(first(l), rest(l))
            ElseIf Fun = "quote" Then
                funcall = quote(first(l))
            ElseIf Fun = "defun" Then
                funcall = defun(l)
            ElseIf Fun = "atom" Then
                funcall = atom(eval(first(l)))
            ElseIf Fun = "cond" Then
                funcall = cond(l)
            ElseIf Fun = "append" Then
                funcall = append(l)
            ElseIf Fun = "and" Then
                funcall = logical_and(l)
            ElseIf Fun = "or" Then
                funcall = logical_or(l)
            ElseIf Fun = "not" Then
                funcall = logical_not(l)
            ElseIf Fun = "+" Then
                funcall = plus(l)
            ElseIf Fun = "-" Then
                funcall = minus(l)
            ElseIf Fun = "*" Then
                funcall = multiply(l)
            ElseIf Fun = "/" Then
                funcall = divide(l)
            ElseIf Fun = "\" Then
                funcall = intdivide(l)
            ElseIf Fun = "equal" Then
                funcall = equal(l)
            ElseIf Fun = "<" Then
                funcall = less(l)
            ElseIf Fun = "loop" Then
                funcall = loopy(l)
            ElseIf Fun = "*syscall" Then
            ElseIf Fun = "wizard_next" Then
                If Genesis.TrackingWizardActive Then
                    If halt = False Then WizardTrack.next_step()
                Else
                    If halt = False Then WizardNew.next_step()
                End If
            ElseIf Fun = "wizard_back" Then
                If Genesis.TrackingWizardActive Then
                    If halt = False Then WizardTrack.prev_step()
                Else
                    If halt = False Then WizardNew.prev_step()
                End If
            ElseIf Fun = "wizard_gotostep" Then
                If Genesis.TrackingWizardActive Then
                    ' CShort throws if the step value is not numeric or falls outside the Int16
                    ' range.
                    If halt = False Then WizardTrack.goto_step(CShort(eval(first(l))))
                Else
                    If halt = False Then WizardNew.goto_step(CShort(eval(first(l))))
                End If
            ElseIf Fun = "wizard_close" Then
                If Genesis.TrackingWizardActive Then
                    If halt = False Then WizardTrack.wizard_close()
                Else
                    If halt = False Then WizardNew.wizard_close()
                End If
            ElseIf Fun = "wizard_cancel" Then
                If Genesis.TrackingWizardActive Then
                    If halt = False Then WizardTrack.wizard_cancel()
                Else
                    If halt = False Then WizardNew.wizard_cancel()
                End If
            ElseIf Fun = "wizard_dialog" Then
                funcall = eval(first(l))
                ' A list argument is shown without its parentheses, and an atom is shown as it is.
                ' For example, (wizard_dialog (quote (Enter a name))) shows Enter a name.
                If halt = False Then
                    If atom(funcall) = "NIL" Then
                        MsgBox(Mid(funcall, 2, Len(funcall) - 2), MsgBoxStyle.OkOnly, "Wizard")
                    Else
                        MsgBox(funcall, MsgBoxStyle.OkOnly, "Wizard")
                    End If
                End If
                funcall = "T"
            Else
                funcall = "NIL"
            End If
        End If

        lsp_level -= 1
    End Function

    Private Function setq(ByVal l As String, ByVal list As String) As String
        lsp_level += 1

        'setq(symbol) (new_val)
        Dim var_val As String

        'Set value of symbol 'l' to 'list'
        var_val = eval(first(list))
        setSymbol(l, var_val)

        setq = var_val

        lsp_level -= 1
    End Function

#Region "Logical Operators"

    Private Function logical_and(ByVal l As String) As String
        lsp_level += 1

        Dim val_Renamed As String
        val_Renamed = eval(first(l))

        If val_Renamed <> "NIL" Then
            ' This stops at the first NIL, and the result is always T or NIL, never the argument's
            ' value.
            If rest(l) <> "()" Then
                logical_and = logical_and(rest(l))
            Else
                logical_and = "T"
            End If
        Else
            logical_and = "NIL"
        End If

        lsp_level -= 1
    End Function

    Private Function logical_or(ByVal l As String) As String
        lsp_level += 1

        Dim val_Renamed As String
        val_Renamed = eval(first(l))

        If val_Renamed <> "NIL" Then
            logical_or = "T"
        Else
            If rest(l) <> "()" Then
                logical_or = logical_or(rest(l))
            Else
                logical_or = "NIL"
            End If
        End If

        lsp_level -= 1
    End Function

    Private Function logical_not(ByVal l As String) As String
        lsp_level += 1

        Dim val_Renamed As String
        val_Renamed = eval(first(l))
        If val_Renamed <> "NIL" Then
            logical_not = "NIL"
        Else
            logical_not = "T"
        End If

        lsp_level -= 1
    End Function

#End Region

#Region "Special Functions"

    'Append: Combine two lists
    Private Function append(ByVal l As String) As String
        Dim list, recurse As String

        lsp_level += 1
        ' (append '(1 2 3) (a b c) '(x y z)) -> ((1 2 3) (a b c) (x y z))
        recurse = ""
        While first(l) <> "NIL"
            list = eval(first(l))
            'If a parameter is not a list, then reject
            'It's an atom, so return "NIL"
            If atom(list) = "T" Then
                recurse = "NIL"
                lsp_level -= 1
                Return recurse
            End If

            ' The outer parentheses of each argument are removed and the contents joined. (1 2)
            ' and (3 4) give (1 2 3 4).
            list = Mid(list, 2)
            list = Mid(list, 1, Len(list) - 1)
            recurse = recurse + " " + list
            l = rest(l)
        End While

        If recurse = "" Then
            append = "NIL"
        Else
            append = "(" + Mid(recurse, 2) + ")"
        End If

        lsp_level -= 1
    End Function

    Private Sub CallBack(ByVal Address As Int32, ByVal Sym As String, ByVal val_Renamed As String)
        ' The change goes to whichever wizard is active. Callbacks are dropped while halted.
        If Genesis.TrackingWizardActive Then
            If halt = False Then WizardTrack.UpdateElement(Sym, val_Renamed)
        Else
            If halt = False Then WizardNew.UpdateElement(Sym, val_Renamed)
        End If
    End Sub

#End Region

#Region "Arithmetic"
    Private Function plus(ByVal l As String) As String
        lsp_level += 1

        Dim val1, val2 As String
        val1 = eval(first(l))
        val2 = eval(first(rest(l)))

        If val1 <> "NIL" And val2 <> "NIL" And _
            IsNumeric(val1) And IsNumeric(val2) Then
            'If first two args are numeric, add them
            plus = CStr(CDbl(val1) + CDbl(val2))

            'Check if more params
            If rest(rest(l)) <> "()" Then
                ' Any remaining arguments are added recursively. (+ 1 2 3) gives 3 + 3 = 6. If the
                ' second argument is not numeric, the first is returned and the rest are ignored.
                plus = plus("(" + plus + " " + Mid(rest(rest(l)), 2))
            End If
        ElseIf val1 <> "NIL" And IsNumeric(val1) Then
            'If first arg is numeric and not second, return first arg
            plus = CStr(CDbl(val1))
        Else
            plus = "NIL"
        End If

        lsp_level -= 1
    End Function

    Private Function minus(ByVal l As String) As String
        lsp_level += 1

        Dim val1 As String
        val1 = eval(first(l))

        If val1 <> "NIL" And IsNumeric(val1) Then
            'If first arg is numeric, subtract the sum of the rest from it
            If rest(l) = "()" Then
                'Negative
                minus = CStr(CDbl(val1) * -1)
            Else
                ' Everything after the first argument is summed and then subtracted. (- 10 2 3)
                ' gives 10 - 5 = 5.
                Dim sum As String = plus(rest(l))
                If sum = "NIL" Then
                    minus = CStr(CDbl(val1))
                Else
                    minus = CStr(CDbl(val1) - CDbl(sum))
                End If
            End If
        Else
            minus = "NIL"
        End If

        lsp_level -= 1
    End Function

    Private Function multiply(ByVal l As String) As String
        Dim val1, val2 As String

        lsp_level += 1

        val1 = eval(first(l))
        val2 = eval(first(rest(l)))

        If val1 <> "NIL" And val2 <> "NIL" And _
            IsNumeric(val1) And IsNumeric(val2) Then
            'If first two args are numeric, multiply them
            multiply = CStr(CDbl(val1) * CDbl(val2))

            'Check if more params
            If rest(rest(l)) <> "()" Then
                multiply = multiply("(" + multiply + " " + Mid(rest(rest(l)), 2))
            End If
        ElseIf val1 <> "NIL" And IsNumeric(val1) Then
            'If first arg is numeric and not second, return first arg
            multiply = CStr(CDbl(val1))
        Else
            multiply = "NIL"
        End If

        lsp_level -= 1
    End Function

    Private Function divide(ByVal l As String) As String
        lsp_level += 1

        Dim val1, val2 As String
        val1 = eval(first(l))
        val2 = eval(first(rest(l)))

        If val1 <> "NIL" And val2 <> "NIL" And _
            IsNumeric(val1) And IsNumeric(val2) Then
            'If first two args are numeric, divide them
            divide = CStr(CDbl(val1) / CDbl(val2))

            'Check if more params
            If rest(rest(l)) <> "()" Then
                ' Extra arguments divide the quotient in turn, left to right. (/ 100 5 2) gives 20 /
                ' 2 = 10, and (/ 100 5 8 2) gives 20 / 8 / 2 = 1.25. Dividing by zero gives a Double
                ' infinity or NaN instead of an error.
                divide = divide("(" + divide + " " + Mid(rest(rest(l)), 2))
            End If
        ElseIf val1 <> "NIL" And IsNumeric(val1) Then
            'If first arg is numeric and not second, return first arg
            divide = CStr(CDbl(val1))
        Else
            divide = "NIL"
        End If

        lsp_level -= 1
    End Function

    Private Function intdivide(ByVal l As String) As String
        lsp_level += 1

        Dim val1, val2 As String
        val1 = eval(first(l))
        val2 = eval(first(rest(l)))

        ' CLng rounds to the nearest whole number, with halves going to even, before dividing. (\
        ' 7.6 2) gives 8 \ 2 = 4. A divisor that rounds to 0 throws DivideByZeroException.
        If val1 <> "NIL" And val2 <> "NIL" And _
            IsNumeric(val1) And IsNumeric(val2) Then
            'If first two args are numeric, divide them
            intdivide = CStr(CLng(CDbl(val1)) \ CLng(CDbl(val2)))

            'Check if more params
            If rest(rest(l)) <> "()" Then
                intdivide = intdivide("(" + intdivide + " " + Mid(rest(rest(l)), 2))
            End If
        ElseIf val1 <> "NIL" And IsNumeric(val1) Then
            'If first arg is numeric and not second, return first arg
            intdivide = CStr(CDbl(val1))
        Else
            intdivide = "NIL"
        End If

        lsp_level -= 1
    End Function

#End Region

#Region "Conditionals and Functional Calls"
    Private Function defun(ByVal l As String) As String
        Dim i As Int32
        Dim new_def As Boolean
        Dim fun_name, fun_args, fun_body As String

        lsp_level += 1

        new_def = False
        fun_name = first(l)
        fun_args = first(rest(l))
        ' Only the first expression after the argument list becomes the body. Anything after it is
        ' ignored.
        fun_body = first(rest(rest(l)))
        defun = fun_name

        'Search to see if function has been previously defined
        i = 0
        While new_def = False And i < FunTableSize
            If FunTableName(i) = fun_name Then
                ' Redefining a function replaces its arguments and body in the same slot, so the
                ' table does not grow.
                new_def = True

                'Replace existing rules with new ones
                FunTableArgs(i) = fun_args
                FunTableBody(i) = fun_body
            End If
            i += 1
        End While

        If new_def = False Then
            'If not previously defined, add function to the function table
            'Do appropriate string functions to store args and body
            FunTableName(FunTableSize) = fun_name
            FunTableArgs(FunTableSize) = fun_args
            FunTableBody(FunTableSize) = fun_body

            'Increment table size
            FunTableSize += 1
        End If

        lsp_level -= 1
    End Function

    Private Function equal(ByVal l As String) As String
        lsp_level += 1

        Dim val1, val2 As String

        val1 = eval(first(l))
        val2 = eval(first(rest(l)))

        ' This compares strings, not numbers, so 1 and 1.0 are not equal.
        If StrComp(val1, val2) = 0 Then
            equal = "T"
        Else
            equal = "NIL"
        End If

        lsp_level -= 1
    End Function

    Private Function less(ByVal l As String) As String
        lsp_level += 1

        Dim val1, val2 As String

        val1 = eval(first(l))
        val2 = eval(first(rest(l)))
        less = "NIL"

        ' A non-numeric operand gives NIL rather than an error.
        If (IsNumeric(val1) And IsNumeric(val2)) Then
            If (CDbl(val1) < CDbl(val2)) Then
                less = "T"
            End If
        End If

        lsp_level -= 1
    End Function

    Private Function nth(ByVal N As String, ByVal list As String) As String
        lsp_level += 1

        N = eval(N)

        If Not IsNumeric(N) Then
            nth = "NIL"
        ElseIf Int(CDbl(N)) < 0 Then
            nth = "NIL"
        Else
            ' The index is evaluated and then counted down through rest. An index past the end
            ' gives NIL, because first of () is NIL.
            If N = "0" Then
                nth = first(list)
            Else
                nth = nth(CStr(Int(CDbl(N)) - 1), rest(list))
            End If

            lsp_level -= 1
        End If
    End Function

    Private Function loopy(ByVal l As String) As String
        Dim list, parse, val_Renamed As String

        lsp_level += 1

        ' (loop (condition) 
        '       (statementblock1)
        '       (statementblock2)
        '       (statementblockn))

        'First parameter is condition check
        'Perform statement blocks while condition is not NIL
        list = first(l)
        ' The condition is checked again before every pass, and the loop ends only when it gives
        ' NIL. The result is the value of the last statement on the last pass.
        While eval(list) <> "NIL"
            parse = rest(l)
            While first(parse) <> "NIL"
                val_Renamed = eval(first(parse))
                parse = rest(parse)
            End While
        End While

        loopy = val_Renamed

        lsp_level -= 1
    End Function

    Private Function quote(ByVal l As String) As String
        lsp_level += 1

        ' The argument text is returned without being evaluated.
        quote = l

        lsp_level -= 1
    End Function

    Private Function cond(ByVal l As String) As String
        Dim conds, cond_block As String

        lsp_level += 1

        ' Each clause is (test expression), and only the first expression in a clause is
        ' evaluated. A clause whose test passes but has no expression returns T.
        conds = eval(first(first(l)))
        cond_block = first(rest(first(l)))

        If conds <> "NIL" Then
            If cond_block <> "NIL" Then
                cond = eval(cond_block)
            Else
                cond = "T"
            End If
        Else
            If rest(l) <> "()" Then
                cond = cond(rest(l))
            Else
                cond = "NIL"
            End If
        End If

        lsp_level -= 1
    End Function

#End Region

#End Region

#Region "Private Functions"

#Region "Internal Stack"
    Private Function push(ByVal element As String) As Object
        memStack(memStackPtr) = element
        memStackPtr += 1
    End Function

    Private Function pop() As String
        memStackPtr -= 1
        pop = memStack(memStackPtr)
    End Function
#End Region

#Region "Symbol Table Manipulation"
    Private Function getSymbol(ByVal symbol As String, ByRef val_Renamed As String) As Boolean
        Dim ptr As Int32

        getSymbol = False
        ptr = 0

        While getSymbol = False And ptr < SymbolTableLen
            If SymbolTableName(ptr) = symbol Then
                getSymbol = True
                val_Renamed = SymbolTableValue(ptr)
            End If
            ptr += 1
        End While
    End Function

    Private Function setSymbol(ByVal symbol As String, ByVal val_Renamed As String) As Boolean
        Dim ptr As Int32
        Dim sym_found As Boolean

        sym_found = False
        ptr = 0

        While sym_found = False And ptr < SymbolTableLen
            If SymbolTableName(ptr) = symbol Then
                sym_found = True
                ' Step back so that the increment below leaves ptr on the matching slot.
                ptr -= 1
            End If
            ptr += 1
        End While

        If sym_found Then
            SymbolTableValue(ptr) = val_Renamed 'Replace old value with new value
            ' The callback fires on every assignment, even when the value is unchanged. This
            ' includes binding and restoring function parameters.
            If SymbolTableCallbacks(ptr) <> 0 Then CallBack(SymbolTableCallbacks(ptr), SymbolTableName(ptr), val_Renamed)
        Else
            SymbolTableValue(SymbolTableLen) = val_Renamed
            SymbolTableName(SymbolTableLen) = symbol
            SymbolTableLen += 1
            SymbolTableCallbacks(SymbolTableLen) = 0
        End If

        'This function always returns true - Subject to change
        setSymbol = True
    End Function
#End Region

#End Region

End Module
