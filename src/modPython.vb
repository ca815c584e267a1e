Option Compare Text

''' <summary>
''' Option Compare Text makes the string comparisons in this file case-insensitive.
''' </summary>
Module mPython
    Public PythonDef As New pdefs
    Public colPythonTexts As Collection
    Public Const PYTHON_VAR_CAS_OUTPUT As Integer = 1
    Public Const PYTHON_VAR_CAS_INPUT As Integer = 2

    Public Sub InitPythonTexts()
        PythonDef.ReadDefFile()
    End Sub
    
    ''' <summary>
    ''' Builds the name used for one variable and, for expandable "R", "I" or "L" variables of
    ''' Float, Integer or Calc type, replaces it with the text from module mname's tables when one
    ''' exists. For example, with d.mtype 2, d.Text "r", float type and Nr 4, the name is first
    ''' "R.4", and then becomes lotext(3) if the module has at least 4 entries in that table. fname
    ''' is not read.
    ''' </summary>
    Public Function Python_GetVarName(ByRef d As dWire, f As cWire, Nr As Integer, mname As String, fname As String) As String
        Dim s As String
        Dim st As String
        Dim key As String
        ' An mtype of 3 skips the tables and returns f.Text in upper case.
        If d.mtype = 3 Then
            s = UCase(f.Text)
            Return s
        End If

        Dim tp As Integer 'switch type
        Dim ct As Integer 'line type
        If d.mtype = 2 Then
            ' The default name is d.Text in upper case, a dot and the number; for example, "i"
            ' with Nr 2 gives "I.2".
            s = UCase(d.Text) & "." & Nr
            ' Data type maps to the table: Float 3, Integer 2, Calc 1.
            Select Case d.mDataType
                Case mDataTypes.mtFloat
                    tp = 3
                Case mDataTypes.mtInteger
                    tp = 2
                Case mDataTypes.mtCalc
                    tp = 1
                Case Else
                    Return s
            End Select
            ' Variables that are not expandable keep the default name, as do other texts and other
            ' data types.
            If Not d.Expandable Then
                Return s
            ElseIf UCase(d.Text) = "R" Or UCase(d.Text) = "I" Or UCase(d.Text) = "L" Then
                ct = 1
                key = "R" & mname & Nr & "_" & tp & "_" & ct
                ' ct 1 selects the output tables in GetPythonText, matching PYTHON_VAR_CAS_OUTPUT,
                ' and the default name is the fallback.
                s = GetPythonText(mname, Nr, tp, ct, s)
                Return s
            Else
                Return s
            End If
        Else
            ' Every mtype other than 2 and 3 uses the input tables, matching PYTHON_VAR_CAS_INPUT,
            ' with f.Text in upper case as the fallback.
            ct = 2
            s = UCase(f.Text)
            ' This is the same mapping from data type to table code as in the mtype 2 branch, so
            ' both branches pick from the same three tables for a given type.
            Select Case d.mDataType
                Case mDataTypes.mtFloat
                    tp = 3
                Case mDataTypes.mtInteger
                    tp = 2
                Case mDataTypes.mtCalc
                    tp = 1
                Case Else
                    Return s
            End Select
            If Not d.Expandable Then
                Return s
            ElseIf UCase(d.Text) = "R" Or UCase(d.Text) = "I" Or UCase(d.Text) = "L" Then
                key = "R" & mname & Nr & "_" & tp & "_" & ct
                s = GetPythonText(mname, Nr, tp, ct, s)
                Return s
            Else
                Return s
            End If
        End If
    End Function
    
    ''' <summary>
    ''' Looks up the text for the 1-based Nr in the tables for mname. castype 2 picks the input
    ''' tables and castype 1 the output tables. An unknown module, unknown castype, or Nr above the
    ''' count returns str1 unchanged.
    ''' </summary>
    Private Function GetPythonText(mname As String, Nr As Integer, searchtype As Integer, castype As Integer, str1 As String) As String
        Dim str As String
        Dim dPython As pdef
        str = str1
        ' colmods stays empty until InitPythonTexts has run, so before that every lookup falls
        ' through and returns str1.
        If PythonDef.colmods.Contains(mname) Then
            dPython = PythonDef.colmods.Item(mname)
            If castype = 2 Then
                Select Case searchtype
                    Case 3
                        ' For example, with Nr 2 and nli 3, the result is litext(1), the second
                        ' text line read for that table.
                        If Nr <= dPython.nli Then
                            ' Nr is 1-based, so Nr must be at least 1.
                            str = dPython.litext(Nr - 1)
                        End If
                    Case 2
                        If Nr <= dPython.nii Then
                            str = dPython.iitext(Nr - 1)
                        End If
                    Case 1
                        If Nr <= dPython.nri Then
                            str = dPython.ritext(Nr - 1)
                        End If
                End Select
                Return str
            ElseIf castype = 1 Then
                Select Case searchtype
                    Case 3
                        If Nr <= dPython.nlo Then
                            str = dPython.lotext(Nr - 1)
                        End If
                    Case 2
                        If Nr <= dPython.nio Then
                            str = dPython.iotext(Nr - 1)
                        End If
                    Case 1
                        If Nr <= dPython.nro Then
                            str = dPython.rotext(Nr - 1)
                        End If
                End Select
                Return str
            End If
        End If
        Return str
    End Function

    ''' <summary>
    ''' Returns "" when the module is not defined.
    ''' </summary>
    Public Function GetPythonMType(mname As String) As String
        Dim dPython As pdef
        Dim str As String

        str = ""
        If PythonDef.colmods.Contains(mname) Then
            dPython = PythonDef.colmods.Item(mname)
            str = dPython.mtype
        End If
        Return str
    End Function

    ''' <summary>
    ''' Copies the python resource through a temporary file to get its lines, then parses the
    ''' integer after the first comma of the header line.
    ''' </summary>
    Public Sub PythonReadDef()
        Dim filename As String = ""
        filename = System.IO.Path.GetTempFileName
        System.IO.File.WriteAllText(filename, My.Resources.python)
        Dim lines() As String

        lines = System.IO.File.ReadAllLines(filename)
        System.IO.File.Delete(filename)
        Dim head As String
        head = lines(0)
        Dim itrans() As String
        itrans = lines(0).Split(CChar(","))

        Dim i As Integer
        ' Throws if the first line has no integer after its first comma.
        i = Integer.Parse(itrans(1))
        Dim param As String
        ' Each line is split in turn, so after the loop head and itrans hold only the last line
        ' and its fields.
        For Each li As String In lines
            head = li
            itrans = li.Split(CChar(","))
        Next li

    End Sub
End Module

''' <summary>
''' Holds the module definitions, keyed by module name.
''' </summary>
Public Class pdefs
    Public defined As Boolean
    ''' <summary>
    ''' Maps each module name to its pdef, filled by ReadDefFile from the python resource.
    ''' </summary>
    Public colmods As New Collection
    Sub ReadDefFile()
        Dim filename As String = ""
        Dim nr As Integer
        Dim param As String
        Dim dpython As pdef

        ' Clearing first lets a reload run without duplicate-key errors.
        colmods.Clear()
        filename = System.IO.Path.GetTempFileName
        System.IO.File.WriteAllText(filename, My.Resources.python)
        Dim lines() As String
        lines = System.IO.File.ReadAllLines(filename)
        System.IO.File.Delete(filename)
        Dim mmax As Integer
        Dim midx As Long
        Dim n As Integer
        mmax = CInt(GetParam(lines(0)))
        midx = 1
        For n = 1 To mmax
            dpython = New pdef
            dpython.mname = GetParam(lines(midx))
            midx = midx + 1
            dpython.fname = GetParam(lines(midx))
            midx = midx + 1
            dpython.mtype = GetParam(lines(midx))
            midx = midx + 1
            dpython.mdesc = GetParam(lines(midx))
            midx = midx + 1
            dpython.nli = CInt(GetParam(lines(midx)))
            midx = midx + 1
            dpython.nii = CInt(GetParam(lines(midx)))
            midx = midx + 1
            dpython.nri = CInt(GetParam(lines(midx)))
            midx = midx + 1
            dpython.nlo = CInt(GetParam(lines(midx)))
            midx = midx + 1
            dpython.nio = CInt(GetParam(lines(midx)))
            midx = midx + 1
            dpython.nro = CInt(GetParam(lines(midx)))
            midx = midx + 1
            ' Must run after all six counts are read, because it sizes the arrays from them.
            dpython.reinit()

            Dim i As Integer
            ' A count of 0 makes its loop run zero times, so no lines are consumed for that table.
            For i = 0 To dpython.nli - 1
                dpython.litext(i) = GetParam(lines(midx))
                midx = midx + 1
            Next i
            For i = 0 To dpython.nii - 1
                dpython.iitext(i) = GetParam(lines(midx))
                midx = midx + 1
            Next i
            For i = 0 To dpython.nri - 1
                dpython.ritext(i) = GetParam(lines(midx))
                midx = midx + 1
            Next i


            For i = 0 To dpython.nlo - 1
                dpython.lotext(i) = GetParam(lines(midx))
                midx = midx + 1
            Next i
            For i = 0 To dpython.nio - 1
                dpython.iotext(i) = GetParam(lines(midx))
                midx = midx + 1
            Next i
            For i = 0 To dpython.nro - 1
                dpython.rotext(i) = GetParam(lines(midx))
                midx = midx + 1
            Next i

            ' Skips the separator line between modules.
            midx = midx + 1
            ' A duplicate module name throws. Collection keys ignore case.
            colmods.Add(dpython, dpython.mname)
        Next n

    End Sub

    ''' <summary>
    ''' Returns the second comma field with quotes removed and trimmed, e.g. name, "abc" gives abc.
    ''' Text after a second comma is dropped, and a line with no comma throws.
    ''' </summary>
    Private Function GetParam(s As String) As String
        Dim itrans() As String
        Dim sr As String
        itrans = s.Split(CChar(","))
        ' A count of -1 removes every quote character, not only the outer pair.
        sr = Replace(itrans(1), """", "", 1, -1, CompareMethod.Text)
        ' Trim removes leading and trailing spaces left around the field.
        sr = Trim(sr)

        Return sr

    End Function

End Class

''' <summary>
''' Holds one module's definition. Six counted tables of text lines are read in l, i, r order for
''' input and then for output, and GetPythonText picks among them by type code 3, 2 or 1.
''' </summary>
Public Class pdef
    Public mname As String
    Public fname As String
    Public mtype As String
    Public mdesc As String
    Public nli As Integer
    Public nii As Integer
    Public nri As Integer
    Public nlo As Integer
    Public nio As Integer
    Public nro As Integer
    ''' <summary>
    ''' These stay Nothing until reinit runs, and the text properties throw if used before that.
    ''' </summary>
    Public mlitext() As String
    Public miitext() As String
    Public mritext() As String
    Public mlotext() As String
    Public miotext() As String
    Public mrotext() As String

    ''' <summary>
    ''' ReDim(n) gives n+1 slots, so indices 0 to n-1 fit. Any earlier contents are discarded.
    ''' </summary>
    Public Sub reinit()
        ' After ReadDefFile, the extra last slot of each array is never filled and stays Nothing.
        ' A count of 0 still gives a single-slot array.
        ReDim mlitext(nli)
        ReDim miitext(nii)
        ReDim mritext(nri)
        ReDim mlotext(nlo)
        ReDim miotext(nio)
        ReDim mrotext(nro)
    End Sub

    ''' <summary>
    ''' As the default property, dPython(i) reads litext(i).
    ''' </summary>
    Default Public Property litext(index As Integer) As String
        Get
            Return mlitext(index)
        End Get
        Set(value As String)
            mlitext(index) = value
        End Set
    End Property
    ''' <summary>
    ''' Like every table property here, this reads and writes its backing array directly, so an
    ''' index outside 0 to the count throws.
    ''' </summary>
    Public Property iitext(index As Integer) As String
        Get
            Return miitext(index)
        End Get
        Set(value As String)
            miitext(index) = value
        End Set
    End Property
    Public Property ritext(index As Integer) As String
        Get
            Return mritext(index)
        End Get
        Set(value As String)
            mritext(index) = value
        End Set
    End Property

    ''' <summary>
    ''' The three output tables are filled after the input tables, in the same l, i, r order.
    ''' </summary>
    Public Property lotext(index As Integer) As String
        Get
            Return mlotext(index)
        End Get
        Set(value As String)
            mlotext(index) = value
        End Set
    End Property
    Public Property iotext(index As Integer) As String
        Get
            Return miotext(index)
        End Get
        Set(value As String)
            miotext(index) = value
        End Set
    End Property
    Public Property rotext(index As Integer) As String
        Get
            Return mrotext(index)
        End Get
        Set(value As String)
            mrotext(index) = value
        End Set
    End Property
End Class
