' Builds text-animation frames from form controls and shared form fields. For the effect chosen in
' ComboBox1, one pass of the outer loop updates position, scale, rotation, colour or pattern
' state, draws TextBox8's text through a Matrix into a fresh mybmp, and may rebuild that image
' strip by strip into mybmp2 before the result is stored in rr. The motion state lives in form
' fields such as righ, up, sizes, sizx, sizy, sab, patternStep, w1, w2, lola and boz, so it
' carries over from one pass to the next and from one run to the next. sab is the common hold
' counter, usually armed as NumericUpDown4 * 20 passes. The strip and comb effects expect efc to
' be True on their first pass so that they can seed w1 and w2.
Imports System.Drawing.Drawing2D
Partial Public Class Form17
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills rr with animation frames, advancing cr for each one. Each loop pass moves the effect
    ''' named by ComboBox1.Text one step and stores one frame, while some effects build their whole
    ''' sequence in a single pass and then call FinishFrames. Any exception ends the loop, and the frames
    ''' stored so far remain in rr.
    ''' </summary>
    Function BuildFrames()
        ' bakpros is raised before any work starts, and this method never lowers it, not even when
        ' the Catch ends the loop.
        bakpros = True

        ' The Catch below swallows every exception without a message. Anything that throws, such
        ' as a NumericUpDown assignment outside its range, an Int16 conversion that overflows or a
        ' GetPixel outside the bitmap, simply ends generation at that point.
        Try


            ' The loop re-tests ra before each pass. For the per-pass effects one pass is one
            ' animation step, while the entry, exit, fall and rotating effects further down build
            ' a complete sequence inside a single pass.
            While ra
                ' When ch is False the whole step-and-draw block is skipped, so nothing new is
                ' drawn on this pass. The strip effects and the store below then work on whatever
                ' bitmap mybmp still refers to from an earlier pass.
                If Settings1.Default.ch = True Then
                    ' Created is False while ComboBox1 has no window handle, for example before it
                    ' is shown or after it is destroyed. The loop stops here rather than going on
                    ' to read its Text and draw in that state.
                    If ComboBox1.Created = False Then Exit While
                    ' The static effect has no motion: it holds for sab passes and then finishes.
                    ' With the hatch box (CheckBox5) or the gradient box (CheckBox2) on, it keeps
                    ' passing with sab at 0 until enef reports a completed pattern sweep. enef is
                    ' tested here before this pass's pattern block updates it, so the finish lands
                    ' on the pass after the sweep ended. CheckBox5 is tested first, and with both
                    ' boxes on the hatch sweep decides.
                    If ComboBox1.Text = "ثابت" Then
                        If sab = 0 Then
                            If CheckBox5.Checked = True Then
                                If enef Then FinishFrames()
                            ElseIf CheckBox2.Checked = True Then
                                If enef Then FinishFrames()
                            Else
                                FinishFrames()
                            End If
                        Else
                            ' sab is expected to be 0 or positive on entry. A negative value would
                            ' take this branch on every pass and move further from 0.
                            sab = sab - 1
                        End If
                    End If
                    ' Left to right: righ grows by speed each pass until it is no longer below hr,
                    ' and the pass after that finishes and puts righ back at hl, ready for a
                    ' restart. The last step is not clamped, so with righ at 98, hr at 100 and
                    ' speed 5 the text is drawn once at 103 before the finishing pass.
                    If ComboBox1.Text = "چپ به راست" Then
                        If righ < hr Then
                            righ = righ + speed
                            frigh = True
                            ' frigh and mrl only record that righ moved and its rounded value, and
                            ' this method does not read them. CInt rounds halves to even, so a
                            ' righ of 2.5 gives 2 and 3.5 gives 4.
                            mrl = CInt(righ)
                        Else
                            FinishFrames()
                            righ = hl
                        End If
                    End If
                    ' Right to left mirrors the branch above. righ drops by speed until it is no
                    ' longer above hl, then it is reset to hr on the finishing pass.
                    If ComboBox1.Text = "راست به چپ" Then
                        If righ > hl Then
                            righ = righ - speed
                            frigh = True
                            mrl = CInt(righ)
                        Else
                            righ = hr
                            FinishFrames()
                        End If
                    End If

                    ' Top to bottom lowers up toward hd. The matrix translates by -up and bitmap y
                    ' grows downward, so each drop in up moves the text down the frame: up values
                    ' of 20, 15 and 10 give vertical offsets of -20, -15 and -10.
                    If ComboBox1.Text = "بالا به پایین" Then
                        If up > hd Then
                            up = up - speed
                            fup = True
                            mud = CInt(up)
                        Else
                            up = hu
                            FinishFrames()
                        End If
                    End If
                    ' Bottom to top is the reverse of the branch above: it raises up toward hu and
                    ' resets up to hd when it finishes.
                    If ComboBox1.Text = "پایین به بالا" Then
                        If up < hu Then
                            up = up + speed
                            fup = True
                            mud = CInt(up)
                        Else
                            up = hd
                            FinishFrames()
                        End If
                    End If
                    ' Left to centre moves righ up to righp and clamps the last step, so the text
                    ' stops exactly there. Each moving pass re-arms sab, so the hold begins only
                    ' once the text has arrived. With NumericUpDown4 at 2, sab is 40 on the
                    ' arriving pass, the next 40 passes count it down at righp, and the pass after
                    ' that finishes.
                    If ComboBox1.Text = "چپ به وسط" Then
                        If righ < righp Then
                            If righ + speed < righp Then
                                righ = righ + speed
                            Else
                                righ = righp
                            End If
                            frigh = True
                            mrl = CInt(righ)
                            sab = NumericUpDown4.Value * 20
                        Else
                            ' In a single-line If, both statements after Then that are joined by
                            ' the colon belong to the Then part. So righ returns to hl only on the
                            ' finishing pass, and the Else only decrements sab.
                            If sab = 0 Then FinishFrames() : righ = hl Else sab = sab - 1
                        End If
                    End If
                    ' Right to centre mirrors left to centre. righ falls to righp with the last
                    ' step clamped, sab is re-armed while the text moves, and righ goes back to hr
                    ' on finishing.
                    If ComboBox1.Text = "راست به وسط" Then
                        If righ > righp Then
                            If righ - speed > righp Then
                                righ = righ - speed
                            Else
                                righ = righp
                            End If
                            frigh = True
                            mrl = CInt(righ)
                            sab = NumericUpDown4.Value * 20
                        Else
                            If sab = 0 Then
                                righ = hr
                                FinishFrames()
                            Else
                                sab = sab - 1
                            End If
                        End If
                    End If
                    ' Top to centre brings up down to upp with the same clamp and hold, and it
                    ' resets up to hu on finishing.
                    If ComboBox1.Text = "بالا به وسط" Then
                        If up > upp Then
                            If up - speed > upp Then
                                up = up - speed
                            Else
                                up = upp
                            End If
                            fup = True
                            mud = CInt(up)
                            sab = NumericUpDown4.Value * 20
                        Else
                            If sab = 0 Then
                                up = hu
                                FinishFrames()
                            Else
                                sab = sab - 1
                            End If
                        End If
                    End If
                    ' Bottom to centre raises up to upp with the last step clamped, holds for sab
                    ' passes, then resets up to hd.
                    If ComboBox1.Text = "پایین به وسط" Then
                        If up < upp Then
                            If up + speed < upp Then
                                up = up + speed
                            Else
                                up = upp
                            End If
                            fup = True
                            mud = CInt(up)
                            sab = NumericUpDown4.Value * 20
                        Else
                            If sab = 0 Then
                                up = hd
                                FinishFrames()
                            Else
                                sab = sab - 1
                            End If
                        End If
                    End If
                    ' Centre to right holds first and moves afterwards. While sab is above 0 the
                    ' text stays put, then righ grows by speed each pass until it reaches hr. At
                    ' hr, sab is re-armed and righ returns to righp, so a restart holds at the
                    ' centre again. The first hold uses whatever sab held on entry, and later
                    ' holds use NumericUpDown4 * 20.
                    If ComboBox1.Text = "وسط به راست" Then
                        If righ < hr Then
                            If sab = 0 Then
                                righ = righ + speed
                                frigh = True
                                mrl = CInt(righ)
                            Else
                                sab = sab - 1
                            End If
                        Else
                            sab = NumericUpDown4.Value * 20
                            FinishFrames()
                            righ = righp
                        End If
                    End If
                    ' Centre to left follows the same hold-then-move order. It moves righ down to
                    ' hl, then re-arms sab and returns righ to righp.
                    If ComboBox1.Text = "وسط به چپ" Then
                        If righ > hl Then
                            If sab = 0 Then
                                righ = righ - speed
                                frigh = True
                                mrl = CInt(righ)
                            Else
                                sab = sab - 1
                            End If
                        Else
                            sab = NumericUpDown4.Value * 20
                            righ = righp
                            FinishFrames()
                        End If
                    End If

                    ' Centre to bottom holds, then lowers up to hd, then re-arms sab and puts up
                    ' back at upp.
                    If ComboBox1.Text = "وسط به پایین" Then
                        If up > hd Then
                            If sab = 0 Then
                                up = up - speed
                                fup = True
                                mud = CInt(up)
                            Else
                                sab = sab - 1
                            End If
                        Else
                            sab = NumericUpDown4.Value * 20
                            up = upp
                            FinishFrames()
                        End If
                    End If
                    ' Centre to top holds, then raises up to hu, then restores up to upp with sab
                    ' re-armed.
                    If ComboBox1.Text = "وسط به بالا" Then
                        If up < hu Then
                            If sab = 0 Then
                                up = up + speed
                                fup = True
                                mud = CInt(up)
                            Else
                                sab = sab - 1
                            End If
                        Else
                            sab = NumericUpDown4.Value * 20
                            up = upp
                            FinishFrames()
                        End If
                    End If

                    ' CheckBox7 adds a vertical wobble on top of whatever the chosen effect did to
                    ' up this pass. moja walks between -3 and 3, moving up by one unit per step,
                    ' and spends one still pass at each end while bmoja flips. Starting from moja
                    ' at -3, a cycle is six rising passes, a flip pass, six falling passes and
                    ' another flip pass: 14 passes, with up swinging over 6 units. Because up
                    ' itself changes, any effect that compares up with a limit sees the wobble
                    ' too.
                    If CheckBox7.Checked = True Then

                        If bmoja = False Then
                            If moja < 3 Then
                                moja = moja + 1
                                up = up + 1
                            Else
                                bmoja = True
                            End If
                        Else
                            If moja > -3 Then
                                moja = moja - 1
                                up = up - 1
                            Else
                                bmoja = False
                            End If
                        End If
                    End If
                    ' CheckBox6 applies the same 14-pass wobble to righ through mojo and bmojo. It
                    ' shifts the text sideways by up to 6 units on top of the chosen effect, and
                    ' the horizontal effects' limit tests see the shift.
                    If CheckBox6.Checked = True Then

                        If bmojo = False Then
                            If mojo < 3 Then
                                mojo = mojo + 1
                                righ = righ + 1
                            Else
                                bmojo = True
                            End If
                        Else
                            If mojo > -3 Then
                                mojo = mojo - 1
                                righ = righ - 1
                            Else
                                bmojo = False
                            End If
                        End If
                    End If
                    ' The background blink swaps the text and background colours between
                    ' ColorDialog1 and ColorDialog2. che counts the passes between swaps and is
                    ' reset to 10 - speed, so a swap comes every 11 - speed passes: with speed 4,
                    ' one swap pass and then six countdown passes. speed should stay below 10. At
                    ' exactly 10, che stays 0 and the colours swap on every pass; above 10, che
                    ' goes negative and never counts back to 0, so swapping stops. r, g and b are
                    ' copied out because the blink draw below builds its brush from them.
                    If ComboBox1.Text = "چشمک زمینه" Then
                        If che = 0 Then
                            che = 10 - speed
                            If bche = True Then
                                bche = False
                                textcolor = ColorDialog2.Color
                                MyBackColor = ColorDialog1.Color
                                r = textcolor.R
                                g = textcolor.G
                                b = textcolor.B
                            Else
                                bche = True
                                textcolor = ColorDialog1.Color
                                MyBackColor = ColorDialog2.Color
                                r = textcolor.R
                                g = textcolor.G
                                b = textcolor.B
                            End If
                        Else
                            che = che - 1
                        End If
                        ' The blink ends only on a pass where sab has run out and bche is True,
                        ' which is the pair with ColorDialog1 text on a ColorDialog2 background.
                        ' sab is set to 1 at the same moment, so one more pass counts it down
                        ' before the finish can come again.
                        If sab <= 0 Then
                            If bche = True Then
                                sab = 1
                                FinishFrames()
                            End If
                        Else
                            sab = sab - 1
                        End If

                    End If
                    ' The text blink alternates only the text colour between ColorDialog1 and
                    ' ColorDialog2, with the same che timing as the background blink. MyBackColor
                    ' is left as it is.
                    If ComboBox1.Text = "چشمک متن" Then
                        If che = 0 Then
                            che = 10 - speed
                            If bche = True Then
                                bche = False
                                textcolor = ColorDialog2.Color
                                r = textcolor.R
                                g = textcolor.G
                                b = textcolor.B

                            Else
                                bche = True
                                textcolor = ColorDialog1.Color
                                r = textcolor.R
                                g = textcolor.G
                                b = textcolor.B
                            End If
                        Else
                            che = che - 1
                        End If
                        ' The text blink ends under the same rule as the background blink: sab
                        ' spent and bche True. That is the state where the text colour is
                        ' ColorDialog1.
                        If sab <= 0 Then
                            If bche = True Then
                                sab = 1
                                FinishFrames()
                            End If
                        Else
                            sab = sab - 1
                        End If


                    End If
                    ' Each pass turns by speed degrees through NumericUpDown13, which the matrix
                    ' reads as its angle. That control must accept values up to 359 + speed, or
                    ' the assignment throws and the Catch ends generation. At each full turn,
                    ' rotary restarts from 0 and sab drops by NumericUpDown4 * 10, and FinishFrames comes
                    ' at a turn where sab is exactly 0.
                    If ComboBox1.Text = "چرخشی" Then
                        ' Example: with speed 5, one turn takes 72 stepping passes plus the wrap
                        ' pass. With NumericUpDown4 at 2 and sab at 40, the first wrap leaves 20,
                        ' the second leaves 0, and the third wrap finishes. A sab that is not a
                        ' multiple of NumericUpDown4 * 10, such as 30, steps from 10 to -10 and
                        ' never meets the finishing test.
                        If rotary >= 360 Then
                            rotary = 0
                            If sab = 0 Then
                                FinishFrames()
                            Else
                                sab = sab - (NumericUpDown4.Value * 10)
                            End If
                        Else
                            rotary = rotary + speed
                            NumericUpDown13.Value = rotary
                        End If
                    End If
                    ' The horizontal hinge opens the text's width from the current sizes up to
                    ' NumericUpDown8 tenths, holds, then closes it again; lola tells the two
                    ' phases apart. sizes is in whole scale units and sizx is in tenths, because
                    ' the matrix scales by sizx / 10, so a sizx of 10 is the text's natural width.
                    ' Example with sizes starting at 0, NumericUpDown8 at 10 and speed 3: sizes
                    ' goes 0.3, 0.6 and 0.9, then takes the remaining 0.1 to reach 1.0, giving
                    ' sizx values of 3, 6, 9 and 10.
                    If ComboBox1.Text = "لولایی افقی" Then
                        If lola = False Then
                            If sizes < NumericUpDown8.Value / 10 Then
                                If NumericUpDown8.Value / 10 - sizes > speed / 10 Then
                                    sizes = sizes + speed / 10
                                Else
                                    ' Adding the remaining gap sets sizes exactly to the target,
                                    ' so the next pass sees the target as reached and switches to
                                    ' the hold.
                                    sizes += NumericUpDown8.Value / 10 - sizes
                                End If
                                ' Outside the open range of 0.1 to 100 tenths, the width is pinned
                                ' at 100, which is ten times the natural size. fsx is raised in
                                ' both cases, and this method does not read it.
                                If sizes * 10 < 100 And sizes * 10 > 0.1 Then
                                    fsx = True
                                    sizx = sizes * 10
                                Else
                                    fsx = True
                                    sizx = 100
                                End If

                            Else
                                ' Arrival arms the hold, and the closing phase below waits until
                                ' sab is back at 0.
                                lola = True
                                sab = NumericUpDown4.Value * 20
                            End If
                        Else
                            If sab = 0 Then
                                ' Closing subtracts speed / 10 per pass while sizes is above 0.2,
                                ' with sizx floored at 1 tenth and sizes kept at 0.1 or more. When
                                ' sizes is 0.2 or less, the effect finishes and lola drops, so a
                                ' restart opens again from that small size.
                                If sizes > 0.2 Then
                                    sizes = sizes - speed / 10
                                    If sizes * 10 > 1 And sizes * 10 < 100 Then
                                        fsx = True
                                        sizx = sizes * 10
                                    Else
                                        fsx = True
                                        sizx = 1
                                    End If
                                    If sizes < 0.1 Then sizes = 0.1
                                Else
                                    FinishFrames()
                                    lola = False
                                End If
                            Else
                                sab = sab - 1
                            End If

                        End If
                    End If
                    ' The vertical hinge runs the same cycle on sizy, driven by NumericUpDown26.
                    ' It shares sizes and lola with the horizontal hinge, so switching between the
                    ' two in mid-cycle continues from the other's state.
                    If ComboBox1.Text = "لولایی عمودی" Then
                        If lola = False Then
                            If sizes < NumericUpDown26.Value / 10 Then
                                If NumericUpDown26.Value / 10 - sizes > speed / 10 Then
                                    sizes = sizes + speed / 10
                                Else
                                    sizes += NumericUpDown26.Value / 10 - sizes
                                End If
                                If sizes * 10 < 100 And sizes * 10 > 0.1 Then
                                    sizy = sizes * 10
                                Else
                                    fsy = True
                                    sizy = 100
                                End If

                            Else
                                lola = True
                                sab = NumericUpDown4.Value * 20
                            End If
                        Else
                            If sab = 0 Then
                                If sizes > 0.2 Then
                                    sizes = sizes - speed / 10
                                    If sizes * 10 > 1 And sizes * 10 < 100 Then
                                        fsy = True
                                        sizy = sizes * 10
                                    Else
                                        fsy = True
                                        sizy = 1
                                    End If
                                    If sizes < 0.1 Then sizes = 0.1
                                Else
                                    FinishFrames()
                                    lola = False
                                End If
                            Else
                                sab = sab - 1
                            End If
                        End If
                    End If
                    ' Growing raises sizes toward the larger of two targets, NumericUpDown26 for
                    ' height and NumericUpDown8 for width. Each axis follows sizes only while it
                    ' is still below its own target. Example with NumericUpDown8 at 10,
                    ' NumericUpDown26 at 20, speed 5 and sizes starting at 0: sizes * 10 runs 5,
                    ' 10, 15 and 20, so sizy takes 5, 10 and 15, while sizx takes only 5 because
                    ' 10 is not below 10. The hold passes then set both axes to their exact
                    ' targets.
                    If ComboBox1.Text = "بزرگ شدن" Then


                        ' When the two targets are equal, the Else branch runs. It works the same
                        ' way with NumericUpDown8 as the limit.
                        If NumericUpDown26.Value > NumericUpDown8.Value Then

                            If sizes < NumericUpDown26.Value / 10 Then

                                If NumericUpDown26.Value / 10 - sizes > speed / 10 Then
                                    sizes = sizes + speed / 10
                                Else
                                    sizes = NumericUpDown26.Value / 10
                                End If
                                If sizes * 10 < 100 And sizes * 10 > 0.1 Then
                                    If sizes * 10 < NumericUpDown26.Value Then sizy = sizes * 10
                                    If sizes * 10 < NumericUpDown8.Value Then sizx = sizes * 10
                                Else
                                    sizx = 100
                                    sizy = 100
                                End If
                            Else
                                ' Arrival does not re-arm sab here, so the first hold lasts for
                                ' whatever sab held when growth ended. On finishing, sizes drops
                                ' to 0.1 and sab is re-armed, so a restart grows again from a
                                ' tenth of the natural size and gets a full hold.
                                If sab = 0 Then
                                    FinishFrames()
                                    If sizes * 10 < NumericUpDown26.Value Then sizy = sizes * 10
                                    If sizes * 10 < NumericUpDown8.Value Then sizx = sizes * 10
                                    sizes = 0.1
                                    sab = NumericUpDown4.Value * 20
                                Else
                                    sizy = NumericUpDown26.Value
                                    sizx = NumericUpDown8.Value
                                    sab = sab - 1
                                End If
                            End If
                        Else
                            ' Mirror of the branch above, with NumericUpDown8 as the larger or
                            ' equal target, both for the growth limit and for the size that sizes
                            ' is compared with.
                            If sizes < NumericUpDown8.Value / 10 Then

                                If NumericUpDown8.Value / 10 - sizes > speed / 10 Then
                                    sizes = sizes + speed / 10
                                Else
                                    sizes = NumericUpDown8.Value / 10
                                End If
                                If sizes * 10 < 100 And sizes * 10 > 0.1 Then
                                    If sizes * 10 < NumericUpDown26.Value Then sizy = sizes * 10
                                    If sizes * 10 < NumericUpDown8.Value Then sizx = sizes * 10
                                Else
                                    sizx = 100
                                    sizy = 100
                                End If
                            Else
                                If sab = 0 Then
                                    FinishFrames()
                                    If sizes * 10 < NumericUpDown26.Value Then sizy = sizes * 10
                                    If sizes * 10 < NumericUpDown8.Value Then sizx = sizes * 10
                                    sizes = 0.1
                                    sab = NumericUpDown4.Value * 20
                                Else
                                    sizy = NumericUpDown26.Value
                                    sizx = NumericUpDown8.Value
                                    sab = sab - 1
                                End If
                            End If
                        End If
                    End If
                    ' Shrinking holds first, then reduces sizes by speed / 10 per pass down to
                    ' 0.2. Each axis follows sizes only while it is below its own target, and both
                    ' axes are floored at 1 tenth. On finishing, it restores sizx and sizy to
                    ' their targets, sets sizes to the larger target and re-arms sab, which puts
                    ' the text back at full size for a restart.
                    If ComboBox1.Text = "کوچک شدن" Then
                        If sab = 0 Then
                            If sizes > 0.2 Then
                                sizes = sizes - speed / 10
                                If sizes * 10 > 1 And sizes * 10 < 100 Then
                                    If sizes * 10 < NumericUpDown26.Value Then sizy = sizes * 10
                                    If sizes * 10 < NumericUpDown8.Value Then sizx = sizes * 10
                                Else
                                    sizx = 1
                                    sizy = 1
                                End If
                                If sizes < 0.1 Then sizes = 0.1
                            Else
                                FinishFrames()
                                sizx = NumericUpDown8.Value
                                sizy = NumericUpDown26.Value

                                If NumericUpDown26.Value > NumericUpDown8.Value Then
                                    sizes = NumericUpDown26.Value / 10
                                Else
                                    sizes = NumericUpDown8.Value / 10
                                End If
                                sab = NumericUpDown4.Value * 20
                            End If
                        Else
                            sab = sab - 1
                        End If
                    End If
                    ' Grow then shrink uses boz to mark its phase. With boz False the text grows
                    ' as in the growing effect, and arrival raises boz and arms the hold. With boz
                    ' True it waits for sab to reach 0, shrinks to 0.2 and finishes, dropping boz
                    ' so that a restart grows again.
                    If ComboBox1.Text = "بزرگ کوچک" Then
                        If NumericUpDown26.Value > NumericUpDown8.Value Then
                            If boz = False Then
                                If sizes < NumericUpDown26.Value / 10 Then

                                    If NumericUpDown26.Value / 10 - sizes > speed / 10 Then
                                        sizes = sizes + speed / 10
                                    Else
                                        sizes += NumericUpDown26.Value / 10 - sizes
                                    End If
                                    If sizes * 10 < 100 And sizes * 10 > 0.1 Then
                                        If sizes * 10 < NumericUpDown26.Value Then sizy = sizes * 10
                                        If sizes * 10 < NumericUpDown8.Value Then sizx = sizes * 10
                                    Else

                                        sizx = 100
                                        sizy = 100
                                    End If
                                Else
                                    boz = True
                                    sab = NumericUpDown4.Value * 20
                                End If
                            Else
                                If sab = 0 Then
                                    If sizes > 0.2 Then
                                        sizes = sizes - speed / 10
                                        If sizes * 10 > 1 And sizes * 10 < 100 Then
                                            If sizes * 10 < NumericUpDown26.Value Then sizy = sizes * 10
                                            If sizes * 10 < NumericUpDown8.Value Then sizx = sizes * 10
                                        Else
                                            sizx = 1
                                            sizy = 1
                                        End If
                                        If sizes < 0.1 Then sizes = 0.1
                                    Else
                                        FinishFrames()
                                        boz = False
                                    End If
                                Else
                                    sab = sab - 1
                                End If
                            End If
                        Else
                            ' The same two-phase cycle as above, used when NumericUpDown8 is the
                            ' larger or equal target.
                            If boz = False Then
                                If sizes < NumericUpDown8.Value / 10 Then

                                    If NumericUpDown8.Value / 10 - sizes > speed / 10 Then
                                        sizes = sizes + speed / 10
                                    Else
                                        sizes += NumericUpDown8.Value / 10 - sizes
                                    End If
                                    If sizes * 10 < 100 And sizes * 10 > 0.1 Then
                                        If sizes * 10 < NumericUpDown26.Value Then sizy = sizes * 10
                                        If sizes * 10 < NumericUpDown8.Value Then sizx = sizes * 10
                                    Else

                                        sizx = 100
                                        sizy = 100
                                    End If
                                Else
                                    boz = True
                                    sab = NumericUpDown4.Value * 20
                                End If
                            Else
                                If sab = 0 Then
                                    If sizes > 0.2 Then
                                        sizes = sizes - speed / 10
                                        If sizes * 10 > 1 And sizes * 10 < 100 Then
                                            If sizes * 10 < NumericUpDown26.Value Then sizy = sizes * 10
                                            If sizes * 10 < NumericUpDown8.Value Then sizx = sizes * 10
                                        Else
                                            sizx = 1
                                            sizy = 1
                                        End If
                                        If sizes < 0.1 Then sizes = 0.1
                                    Else
                                        FinishFrames()
                                        boz = False
                                    End If
                                Else
                                    sab = sab - 1
                                End If
                            End If
                        End If

                    End If


                    ' A new bitmap is made on each pass because rr stores the object itself;
                    ' reusing one bitmap would leave every stored entry pointing at the same final
                    ' image. The 24bpp format has no alpha channel, so the cleared background is
                    ' opaque.
                    mybmp = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                    Dim c As Graphics = Graphics.FromImage(mybmp)

                    ' For each drawn point the matrix works as rotate, then scale, then translate.
                    ' Translate uses Append, while Scale and RotateAt use the default Prepend, and
                    ' prepended steps run first. So the offset (righ, -up) is in frame pixels and
                    ' is not scaled by sizx or sizy, while the pivot (rotx, roty) lies in the
                    ' text's own unscaled coordinates. With NumericUpDown13 at 0 and both sizes at
                    ' 20, a glyph point at (10, 0) is scaled to (20, 0) and then moved to (20 +
                    ' righ, -up).
                    Dim e As New Matrix
                    e.Translate(righ, -up, MatrixOrder.Append)
                    e.Scale(sizx / 10, sizy / 10)
                    e.RotateAt(NumericUpDown13.Value, New PointF(rotx, roty))

                    c.Transform = e
                    ' Counts patternStep from 0 to 52, and at each wrap takes 20 from sab. It stops at
                    ' a wrap where sab is 0 or less.
                    If ComboBox1.Text = "نویزی" Then

                        ' Each cycle is 52 stepping passes plus the wrap pass, 53 in all. With sab
                        ' at 40, the wraps leave 20 and then 0, and the third wrap finishes. This
                        ' block runs after the matrix is set up and before any drawing, so the
                        ' pattern blocks below already see the new patternStep.
                        If patternStep >= 52 Then
                            patternStep = 0
                            If sab <= 0 Then
                                sab = 1
                                FinishFrames()
                            Else
                                sab = sab - 2 * 10
                            End If
                        Else
                            patternStep = patternStep + 1
                        End If
                    End If

                    ' The text is read from TextBox8 on every pass, so an edit made during a run
                    ' shows up in later frames. CheckBox3 passes the text through
                    ' Persia.Number.ConvertToPersian first.
                    Dim y1 As String
                    If CheckBox3.Checked = True Then
                        y1 = Persia.Number.ConvertToPersian(TextBox8.Text)
                    Else
                        y1 = TextBox8.Text
                    End If
                    ' CheckBox2 draws the text with a gradient brush instead of the solid r, g, b
                    ' colour. The hatch and blink draws further down clear the frame and redraw
                    ' it, so if either of them also applies, its image replaces this one.
                    If CheckBox2.Checked = True Then

                        ' The gradient sweep runs patternStep from -40 up to 90. enef is raised on the
                        ' pass where it reaches 90, so the static effect can stop at the end of a
                        ' full sweep.
                        If patternStep >= 90 Then
                            ' The wrap pass keeps enef True as well, so the end of a sweep is
                            ' reported on two passes in a row: the one that reaches 90 and this
                            ' reset to -40. A full sweep is 130 stepping passes plus the reset,
                            ' 131 passes in all.
                            patternStep = -40
                            enef = True
                        Else
                            patternStep = patternStep + 1
                            enef = False
                            If patternStep >= 90 Then enef = True
                        End If


                        mybmp3 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        Dim gradientStart As Point
                        gradientStart = New Point(0, -27)
                        Dim gradientEnd As Point
                        ' The gradient runs from (0, -27) to (patternStep, -18), a 9-pixel rise
                        ' whose horizontal reach follows patternStep. At 0 the blend runs straight
                        ' down, at -40 it leans left and at 90 it leans right. The two points
                        ' always differ in y, so they never coincide. The brush tiles the blend
                        ' beyond those points, so the bands repeat across the text.
                        gradientEnd = New Point(patternStep, -18)


                        Dim gradientBrush As Drawing2D.LinearGradientBrush = New Drawing2D.LinearGradientBrush(gradientStart, gradientEnd, ColorDialog1.Color, ColorDialog4.Color)
                        c.Clear(MyBackColor)
                        ' Only the font name and style come from FontDialog1; the size is fixed at
                        ' 16 pixels. The size of the text in the frame is therefore set by sizx
                        ' and sizy through the matrix, and the Clear before each draw fills the
                        ' whole bitmap regardless of the transform.
                        c.DrawString(y1, _
                        New Font(FontDialog1.Font.Name, 16, FontDialog1.Font.Style, GraphicsUnit.Pixel), _
                         gradientBrush, 0, 0)
                    Else
                        ' Without the gradient, the text uses r, g and b. The blink effects set
                        ' these values, and for other effects they keep whatever values they last
                        ' held.
                        Dim myb As SolidBrush = New SolidBrush(Color.FromArgb(r, g, b))
                        c.Clear(MyBackColor)
                        c.DrawString(y1, _
                        New Font(FontDialog1.Font.Name, 16, FontDialog1.Font.Style, GraphicsUnit.Pixel), _
                         myb, 0, 0)

                    End If


                    ' patternStep is one counter shared by the noise effect and both pattern
                    ' checkboxes. With more than one of them active, it steps more than once per
                    ' pass, and each block's wrap rule also resets it for the others.
                    If CheckBox5.Checked = True Then
                        ' The hatch block runs after the gradient block and clears the frame
                        ' again, so with both boxes on, only the hatch fill reaches the stored
                        ' frame. Both blocks write enef, and this later value is the one the
                        ' static effect reads on the next pass.
                        If patternStep >= 52 Then
                            patternStep = 0
                            ' As with the gradient, enef is True both on the pass that reaches 52
                            ' and on this reset pass. A hatch cycle is 52 stepping passes plus the
                            ' reset.
                            enef = True
                        Else
                            patternStep = patternStep + 1
                            enef = False
                            If patternStep >= 52 Then enef = True
                        End If
                        ' HatchStyle members run from 0 to 52, so patternStep is kept inside that range
                        ' before it is passed as a style. The wrap at 52 just above follows the
                        ' same limit.
                        If patternStep >= 52 Then patternStep = 52
                        If patternStep <= 0 Then patternStep = 0
                        Dim myhbrs As HatchBrush
                        ' patternStep is turned into a HatchStyle by an implicit conversion, so
                        ' successive passes cycle through the styles. Each style is filled with
                        ' ColorDialog1 as the foreground and ColorDialog4 as the background.
                        myhbrs = New HatchBrush(patternStep, ColorDialog1.Color, ColorDialog4.Color)


                        c.Clear(MyBackColor)
                        c.DrawString(y1, _
                        New Font(FontDialog1.Font.Name, 16, FontDialog1.Font.Style, GraphicsUnit.Pixel), _
                        myhbrs, 0, 0)

                    End If
                    ' The blink effects draw last, with the r, g and b they just set. That way
                    ' their colour swap shows even when a pattern box has already filled the text.
                    If ComboBox1.Text = "چشمک متن" Or ComboBox1.Text = "چشمک زمینه" Then

                        Dim btext As SolidBrush = New SolidBrush(Color.FromArgb(r, g, b))
                        c.Clear(MyBackColor)
                        c.DrawString(y1, _
                        New Font(FontDialog1.Font.Name, 16, FontDialog1.Font.Style, GraphicsUnit.Pixel), _
                         btext, 0, 0)
                    End If
                    ' Only the Graphics and the Matrix are released here. mybmp stays alive
                    ' because it is about to be stored in rr.
                    c.Dispose()
                    e.Dispose()
                End If
                ' mybmp2 is made on every pass, whether or not the ch block ran. It is the target
                ' the strip and comb effects compose into, and other effects leave it untouched.
                mybmp2 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                ' Drop from top-left cuts the image into 8-pixel column strips. w1 marks the left
                ' edge of the strip in motion and w2 its vertical offset. Columns left of w1 are
                ' already in place and are copied straight across, while the moving strip is
                ' copied shifted by w2 and clipped to the frame. w2 starts at -Height, fully above
                ' the frame, and rises by speed * 2 per pass. With a height of 32 and speed 4, a
                ' strip is drawn at -32, -24, -16, -8 and 0, five frames, before the next strip
                ' starts.
                If ComboBox1.Text = "حروف چین از چپ بالا" Then

                    ' efc must be True when this effect begins. This block seeds w1 and w2 and
                    ' lowers efc, and nothing in this method raises it again, so another run
                    ' continues from the old w1 and w2 unless efc is set back first.
                    If efc = True Then
                        efc = False
                        w2 = -mybmp.Height
                        w1 = 0
                    End If
                    For wy = 0 To mybmp.Height - 1
                        For wx = 0 To w1 - 1
                            Dim clr As Color = mybmp.GetPixel(wx, wy)
                            If wy < mybmp2.Height Then
                                If wy >= 0 Then mybmp2.SetPixel(wx, wy, clr)
                            End If
                        Next
                        ' The strip loop reads columns w1 to w1 + 7 without a bounds check, so the
                        ' frame width needs to be a multiple of 8. Otherwise the last strip reads
                        ' past the right edge, GetPixel throws, and the Catch ends generation.
                        ' With a width of 64, the strips start at 0, 8 and so on up to 56, and the
                        ' hold begins after the strip at 56 lands.
                        For wx = w1 To w1 + 8 - 1
                            Dim clr As Color = mybmp.GetPixel(wx, wy)
                            If wy + w2 < mybmp2.Height Then
                                If wy + w2 >= 0 Then mybmp2.SetPixel(wx, wy + w2, clr)
                            End If
                        Next
                    Next
                    ' Once a strip reaches 0 it is pinned there, and the next strip starts fully
                    ' above the frame. w1 advances only while another full strip fits.
                    If w2 >= 0 Then
                        w2 = 0
                        If w1 + 8 < mybmp.Width Then
                            w2 = -mybmp.Height
                            w1 = w1 + 8
                        Else
                            ' Once the last strip has landed, every further pass is a hold frame
                            ' that counts sab down, and FinishFrames is called when sab reaches 0.
                            If sab = 0 Then
                                FinishFrames()
                            Else
                                sab = sab - 1
                            End If
                        End If
                    Else
                        w2 = w2 + speed * 2
                    End If

                    ' The composed frame replaces mybmp, and the store below saves mybmp, so rr
                    ' receives the partial image rather than the full text.
                    mybmp = mybmp2

                End If
                ' Rise from bottom-left uses the same left-to-right strips with the same width
                ' requirement. Each strip starts at w2 = Height, below the frame, and climbs by
                ' speed * 2 per pass.
                If ComboBox1.Text = "حروف چین از چپ پایین" Then

                    If efc = True Then
                        efc = False
                        w2 = mybmp.Height
                        w1 = 0
                    End If
                    For wy = 0 To mybmp.Height - 1
                        For wx = 0 To w1 - 1
                            Dim clr As Color = mybmp.GetPixel(wx, wy)
                            If wy < mybmp2.Height Then
                                If wy >= 0 Then mybmp2.SetPixel(wx, wy, clr)
                            End If
                        Next
                        For wx = w1 To w1 + 8 - 1
                            Dim clr As Color = mybmp.GetPixel(wx, wy)
                            If wy + w2 < mybmp2.Height Then
                                If wy + w2 >= 0 Then mybmp2.SetPixel(wx, wy + w2, clr)
                            End If
                        Next
                    Next
                    ' The pass on which w2 reaches 0 or less has already drawn the strip at that
                    ' offset. With a height of 32 and speed 3, w2 runs 32, 26, 20, 14, 8, 2 and
                    ' -4, so the strip's last moving frame shows it 4 pixels above its place. From
                    ' the next pass on, it is copied in place with the other columns left of w1.
                    If w2 <= 0 Then
                        If w1 + 8 < mybmp.Width Then
                            w1 = w1 + 8
                            w2 = mybmp.Height
                        Else
                            w2 = 0
                            If sab = 0 Then
                                FinishFrames()
                            Else
                                sab = sab - 1
                            End If
                        End If
                    Else
                        w2 = w2 - speed * 2
                    End If

                    mybmp = mybmp2

                End If
                ' Drop from top-right works from right to left. w1 starts at the width, the
                ' columns from w1 to the right edge are already in place, and the moving strip
                ' covers w1 - 8 to w1 - 1. The test w1 - 8 >= 8 asks whether another strip remains
                ' further left. With a width of 64, the strips start at 56, 48 and so on down to
                ' 0; after the strip at 0 lands, 0 >= 8 fails and the hold begins.
                If ComboBox1.Text = "حروف چین از راست بالا" Then
                    If efc = True Then
                        efc = False
                        w2 = -mybmp.Height
                        w1 = mybmp.Width
                    End If
                    For wy = 0 To mybmp.Height - 1
                        For wx = mybmp.Width - 1 To w1 Step -1
                            Dim clr As Color = mybmp.GetPixel(wx, wy)
                            If wy < mybmp2.Height Then
                                If wy >= 0 Then mybmp2.SetPixel(wx, wy, clr)
                            End If
                        Next
                        For wx = w1 - 1 To w1 - 8 Step -1
                            Dim clr As Color = mybmp.GetPixel(wx, wy)
                            If wy + w2 < mybmp2.Height Then
                                If wy + w2 >= 0 Then mybmp2.SetPixel(wx, wy + w2, clr)
                            End If
                        Next
                    Next
                    If w2 >= 0 Then
                        w2 = 0
                        If w1 - 8 >= 8 Then
                            w2 = -mybmp.Height
                            w1 = w1 - 8
                        Else
                            If sab = 0 Then
                                FinishFrames()
                            Else
                                sab = sab - 1
                            End If
                        End If
                    Else
                        w2 = w2 + speed * 2
                    End If
                    mybmp = mybmp2
                End If
                ' Rise from bottom-right takes the strips from right to left. Each strip starts
                ' Height below the frame and climbs by speed * 2, and w2 is pinned to 0 once it
                ' lands.
                If ComboBox1.Text = "حروف چین از راست پایین" Then

                    If efc = True Then
                        efc = False
                        w2 = mybmp.Height
                        w1 = mybmp.Width
                    End If
                    For wy = 0 To mybmp.Height - 1
                        For wx = mybmp.Width - 1 To w1 Step -1
                            Dim clr As Color = mybmp.GetPixel(wx, wy)
                            If wy < mybmp2.Height Then
                                If wy >= 0 Then mybmp2.SetPixel(wx, wy, clr)
                            End If
                        Next
                        For wx = w1 - 1 To w1 - 8 Step -1
                            Dim clr As Color = mybmp.GetPixel(wx, wy)
                            If wy + w2 < mybmp2.Height Then
                                If wy + w2 >= 0 Then mybmp2.SetPixel(wx, wy + w2, clr)
                            End If
                        Next
                    Next
                    If w2 <= 0 Then
                        w2 = 0
                        If w1 - 8 >= 8 Then
                            w1 = w1 - 8
                            w2 = mybmp.Height
                        Else
                            If sab = 0 Then
                                FinishFrames()
                            Else
                                sab = sab - 1
                            End If
                        End If
                    Else
                        w2 = w2 - speed * 2
                    End If
                    mybmp = mybmp2
                End If

                ' Slide in from the right takes the strips from left to right. Each strip starts
                ' at w2 = Width, off the right side, and moves left by speed * 4 per pass until w2
                ' is 0 or less. After the last strip lands, w1 is set to the width so that the
                ' in-place copy covers every column during the hold. The wx < Width guard then
                ' stops the strip loop from reading past the right edge.
                If ComboBox1.Text = "چپ چین" Then

                    If efc = True Then
                        efc = False
                        w2 = mybmp.Width
                        w1 = 0
                    End If
                    For wy = 0 To mybmp.Height - 1
                        For wx = 0 To w1 - 1
                            Dim clr As Color = mybmp.GetPixel(wx, wy)
                            If wy < mybmp2.Height Then
                                If wy >= 0 Then mybmp2.SetPixel(wx, wy, clr)
                            End If
                        Next
                        For wx = w1 To w1 + 8 - 1
                            If wx < mybmp2.Width Then
                                Dim clr As Color = mybmp.GetPixel(wx, wy)
                                If wx + w2 < mybmp2.Width Then
                                    If wx + w2 >= 0 Then mybmp2.SetPixel(wx + w2, wy, clr)
                                End If
                            End If
                        Next
                    Next
                    If w2 <= 0 Then
                        If w1 + 8 < mybmp.Width Then
                            w1 = w1 + 8
                            w2 = mybmp.Width
                        Else
                            w1 = mybmp.Width
                            If sab = 0 Then
                                FinishFrames()
                            Else
                                sab = sab - 1
                            End If
                        End If
                    Else
                        ' With a width of 64 and speed 4, w2 steps through 64, 48, 32, 16 and 0,
                        ' so each strip takes five frames.
                        w2 = w2 - speed * 4
                    End If
                    mybmp = mybmp2

                End If
                ' Slide in from the left takes the strips from right to left. Each strip starts
                ' one width to the left and moves right by speed * 4 until w2 reaches 0, where it
                ' is pinned. The landed columns lie to the right of w1, on the far side from where
                ' the strips arrive.
                If ComboBox1.Text = "راست چین" Then

                    If efc = True Then
                        efc = False
                        w2 = -mybmp.Width
                        w1 = mybmp.Width
                    End If
                    For wy = 0 To mybmp.Height - 1
                        For wx = mybmp.Width - 1 To w1 Step -1
                            Dim clr As Color = mybmp.GetPixel(wx, wy)
                            If wy < mybmp2.Height Then
                                If wy >= 0 Then mybmp2.SetPixel(wx, wy, clr)
                            End If
                        Next
                        For wx = w1 - 1 To w1 - 8 Step -1
                            Dim clr As Color = mybmp.GetPixel(wx, wy)
                            If wx + w2 < mybmp2.Width Then
                                If wx + w2 >= 0 Then mybmp2.SetPixel(wx + w2, wy, clr)
                            End If
                        Next
                    Next
                    If w2 >= 0 Then
                        w2 = 0
                        If w1 - 8 >= 8 Then
                            w2 = -mybmp.Width
                            w1 = w1 - 8
                        Else
                            If sab = 0 Then
                                FinishFrames()
                            Else
                                sab = sab - 1
                            End If
                        End If
                    Else
                        w2 = w2 + speed * 4
                    End If


                    mybmp = mybmp2
                End If
                ' Strips are again taken from right to left, but here each one enters from the
                ' right edge at w2 = Width and travels left across the columns that have already
                ' landed. Within each row the moving strip is written after the in-place copy, so
                ' while it passes it is drawn over the landed columns.
                If ComboBox1.Text = "راست چین از رو" Then

                    If efc = True Then
                        efc = False
                        w2 = mybmp.Width
                        w1 = mybmp.Width
                    End If
                    For wy = 0 To mybmp.Height - 1
                        For wx = mybmp.Width - 1 To w1 Step -1
                            Dim clr As Color = mybmp.GetPixel(wx, wy)
                            If wy < mybmp2.Height Then
                                If wy >= 0 Then mybmp2.SetPixel(wx, wy, clr)
                            End If
                        Next
                        For wx = w1 - 1 To w1 - 8 Step -1
                            Dim clr As Color = mybmp.GetPixel(wx, wy)
                            If wx + w2 < mybmp2.Width Then
                                If wx + w2 >= 0 Then mybmp2.SetPixel(wx + w2, wy, clr)
                            End If
                        Next
                    Next
                    If w2 <= 0 Then
                        w2 = 0
                        If w1 - 8 >= 8 Then

                            w1 = w1 - 8
                            w2 = mybmp.Width
                        Else
                            If sab = 0 Then
                                FinishFrames()
                            Else
                                sab = sab - 1
                            End If
                        End If
                    Else
                        w2 = w2 - speed * 4
                    End If


                    mybmp = mybmp2
                End If
                ' Mirror of the effect above: strips are taken from left to right, and each enters
                ' from the left at w2 = -Width. It travels right across the landed columns and is
                ' drawn over them, because the moving strip is written second.
                If ComboBox1.Text = "چپ چین از رو" Then

                    If efc = True Then
                        efc = False
                        w2 = -mybmp.Width
                        w1 = 0
                    End If
                    For wy = 0 To mybmp.Height - 1
                        For wx = 0 To w1 - 1
                            Dim clr As Color = mybmp.GetPixel(wx, wy)
                            If wy < mybmp2.Height Then
                                If wy >= 0 Then mybmp2.SetPixel(wx, wy, clr)
                            End If
                        Next
                        For wx = w1 To w1 + 8 - 1
                            Dim clr As Color = mybmp.GetPixel(wx, wy)
                            If wx + w2 < mybmp2.Width Then
                                If wx + w2 >= 0 Then mybmp2.SetPixel(wx + w2, wy, clr)
                            End If
                        Next
                    Next

                    If w2 >= 0 Then
                        w2 = 0
                        If w1 + 8 < mybmp.Width Then
                            w2 = -mybmp.Width
                            w1 = w1 + 8
                        Else
                            If sab = 0 Then
                                FinishFrames()
                            Else
                                sab = sab - 1
                            End If
                        End If
                    Else
                        w2 = w2 + speed * 4
                    End If
                    mybmp = mybmp2
                End If


                ' Vertical comb: in each group of 8 columns, the first 4 are shifted by w2 and the
                ' next 4 by -w2. With w2 starting at -Height, the two halves begin off the top and
                ' off the bottom and meet in place. w2 rises by speed, and the last step is
                ' clamped to 0. With a height of 32 and speed 10, frames are drawn at w2 values of
                ' -32, -22, -12 and -2, then at 0, and that pass starts the hold. The wx1 < Width
                ' test covers a width that is not a multiple of 8.
                If ComboBox1.Text = "شانه ای عمودی" Then


                    If efc = True Then
                        efc = False
                        w2 = -mybmp.Height
                    End If

                    For wy = 0 To mybmp.Height - 1
                        For wx = 0 To mybmp.Width - 1 Step 8
                            For wx1 = wx To wx + 3

                                If wx1 < mybmp.Width Then
                                    If wx1 >= 0 Then
                                        Dim clr As Color = mybmp.GetPixel(wx1, wy)
                                        If wy + w2 < mybmp2.Height Then
                                            If wy + w2 >= 0 Then mybmp2.SetPixel(wx1, wy + w2, clr)
                                        End If
                                    End If
                                End If
                            Next
                            For wx1 = wx + 4 To wx + 7

                                If wx1 < mybmp.Width Then
                                    If wx1 >= 0 Then
                                        Dim clr As Color = mybmp.GetPixel(wx1, wy)
                                        If wy - w2 < mybmp2.Height Then
                                            If wy - w2 >= 0 Then mybmp2.SetPixel(wx1, wy - w2, clr)
                                        End If
                                    End If
                                End If
                            Next
                        Next

                    Next
                    ' Hold passes redraw the comb at w2 = 0, which is the full image, until sab
                    ' reaches 0.
                    If w2 >= 0 Then
                        w2 = 0
                        w1 = 0
                        If sab = 0 Then
                            FinishFrames()
                        Else
                            sab = sab - 1
                        End If
                    Else
                        If w2 + speed <= 0 Then
                            w2 = w2 + speed
                        Else
                            w2 = 0
                        End If
                    End If
                    mybmp = mybmp2


                End If
                ' Horizontal comb is the same interleave turned on its side: wy runs across
                ' columns and wx across rows. In each group of 8 rows, 4 rows slide in from the
                ' left by w2 and 4 from the right by -w2. w2 starts at -Width and closes to 0 by
                ' speed per pass.
                If ComboBox1.Text = "شانه ای افقی" Then


                    If efc = True Then
                        efc = False
                        w2 = -mybmp.Width
                    End If


                    For wy = 0 To mybmp.Width - 1
                        For wx = 0 To mybmp.Height - 1 Step 8
                            For wx1 = wx To wx + 3
                                If wx1 < mybmp.Height Then
                                    If wx1 >= 0 Then
                                        Dim clr As Color = mybmp.GetPixel(wy, wx1)
                                        If wy + w2 < mybmp2.Width Then
                                            If wy + w2 >= 0 Then mybmp2.SetPixel(wy + w2, wx1, clr)
                                        End If
                                    End If
                                End If
                            Next
                            For wx1 = wx + 4 To wx + 7
                                If wx1 < mybmp.Height Then
                                    If wx1 >= 0 Then
                                        Dim clr As Color = mybmp.GetPixel(wy, wx1)
                                        If wy - w2 < mybmp2.Width Then
                                            If wy - w2 >= 0 Then mybmp2.SetPixel(wy - w2, wx1, clr)
                                        End If
                                    End If
                                End If
                            Next
                        Next
                    Next

                    If w2 >= 0 Then
                        w2 = 0
                        w1 = 0
                        If sab = 0 Then
                            FinishFrames()
                        Else
                            sab = sab - 1
                        End If
                    Else
                        If w2 + speed <= 0 Then
                            w2 = w2 + speed
                        Else
                            w2 = 0
                        End If
                    End If

                    mybmp = mybmp2



                End If
                ' Builds the whole entry in this one pass, appending each frame to rr directly.
                ' The sizes grow from 0 by speed up to NumericUpDown8 and NumericUpDown26, and the
                ' text turns 30 degrees per frame, since angleTens grows by 3 and is drawn at angleTens * 10
                ' degrees.
                If ComboBox1.Text = "ورود چرخشی" Then
                    Dim angleTens As Short
                    Dim pivotX As Int16
                    Dim halfTurned As Boolean
                    ' sizx and sizy restart at 0 so the text grows in from nothing. They are form
                    ' fields, so the sizes reached here carry over into the hold frames and into
                    ' later effects.
                    sizx = 0
                    sizy = 0
                    Dim turning As Boolean = True
                    While turning
                        ' Each size grows by speed per frame, and its last step is clamped to its
                        ' target, so both sizes land exactly on NumericUpDown8 and
                        ' NumericUpDown26. The equality tests below depend on that. With speed 4
                        ' and a target of 10, the width runs 4, 8, 10.
                        If sizx + speed < NumericUpDown8.Value Then
                            sizx = sizx + speed
                        Else
                            sizx = NumericUpDown8.Value
                        End If
                        If sizy + speed < NumericUpDown26.Value Then
                            sizy = sizy + speed
                        Else
                            sizy = NumericUpDown26.Value
                        End If
                        If sizy = NumericUpDown26.Value Then
                            If sizx = NumericUpDown8.Value Then
                                ' The loop ends only when both sizes are at target and angleTens * 10 is
                                ' a whole number of turns, so the text settles upright. With speed
                                ' 5 and both targets 10, angleTens reaches 36 after 12 frames, and the
                                ' 13th frame is drawn at 360 degrees.
                                If angleTens Mod 36 = 0 Then turning = False
                            End If

                        End If

                        If turning = True Then
                            angleTens = angleTens + 3
                        End If

                        ' The pivot x drifts left by one per frame until angleTens reaches 18 (180
                        ' degrees), then drifts back. angleTens only takes multiples of 3, so it does
                        ' reach 18.
                        If angleTens = 18 Then
                            halfTurned = True
                        End If
                        If halfTurned = False Then
                            pivotX = pivotX - 1
                        Else
                            pivotX = pivotX + 1
                        End If

                        ' Each frame is drawn from scratch with a solid ColorDialog1 brush, so the
                        ' pattern, gradient and blink settings do not apply here. Each frame goes
                        ' straight into rr at cr.
                        mybmp = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        Dim gr As Graphics = Graphics.FromImage(mybmp)

                        Dim e As New Matrix
                        e.Translate(righ, -up, MatrixOrder.Append)
                        e.Scale(sizx / 10, sizy / 10)

                        ' The angle comes from angleTens * 10 instead of NumericUpDown13, and the
                        ' pivot is pivotX with the shared roty, so the text turns about a point
                        ' that drifts sideways.
                        e.RotateAt(angleTens * 10, New PointF(pivotX, roty))

                        gr.Transform = e
                        Dim y1 As String
                        If CheckBox3.Checked = True Then
                            y1 = Persia.Number.ConvertToPersian(TextBox8.Text)
                        Else
                            y1 = TextBox8.Text
                        End If
                        Dim myb As SolidBrush = New SolidBrush(ColorDialog1.Color)
                        gr.Clear(MyBackColor)
                        gr.DrawString(y1, _
                        New Font(FontDialog1.Font.Name, 16, FontDialog1.Font.Style, GraphicsUnit.Pixel), _
                        myb, 0, 0)
                        ' rr needs room for every frame of the sequence, because these stores
                        ' advance cr without the 9999 check that the per-pass store makes.
                        rr(cr) = mybmp
                        cr = cr + 1
                    End While

                    ' The hold repeats the final pose sab times, using the angle and pivot of the
                    ' last frame above. sab must be 0 or positive here, since the loop stops only
                    ' when sab reaches exactly 0; if sab is already 0, no hold frames are added.
                    While sab <> 0

                        mybmp = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        Dim gr As Graphics = Graphics.FromImage(mybmp)

                        Dim e As New Matrix
                        e.Translate(righ, -up, MatrixOrder.Append)
                        e.Scale(sizx / 10, sizy / 10)

                        e.RotateAt(angleTens * 10, New PointF(pivotX, roty))

                        gr.Transform = e
                        Dim y1 As String
                        If CheckBox3.Checked = True Then
                            y1 = Persia.Number.ConvertToPersian(TextBox8.Text)
                        Else
                            y1 = TextBox8.Text
                        End If
                        Dim myb As SolidBrush = New SolidBrush(ColorDialog1.Color)
                        gr.Clear(MyBackColor)
                        gr.DrawString(y1, _
                        New Font(FontDialog1.Font.Name, 16, FontDialog1.Font.Style, GraphicsUnit.Pixel), _
                        myb, 0, 0)
                        sab = sab - 1
                        rr(cr) = mybmp
                        cr = cr + 1
                    End While
                    FinishFrames()

                End If

                ' Rotating exit works the other way round from the entry. It first draws sab hold
                ' frames at the starting angle and pivot, then draws frames that shrink the text
                ' while it turns about a pivot drifting right.
                If ComboBox1.Text = "خروج چرخشی" Then

                    ' pivotX is Int16, so Settings1.Default.aniw * 2 must fit in that range or the
                    ' conversion throws.
                    Dim pivotX As Int16 = Settings1.Default.aniw * 2
                    Dim angleTens As Int16
                    ' Hold frames come first, drawn at the current sizx and sizy with the pivot at
                    ' aniw * 2. As with the other hold loops, sab must not be negative.
                    While sab <> 0

                        mybmp = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        Dim gr As Graphics = Graphics.FromImage(mybmp)

                        Dim e As New Matrix
                        e.Translate(righ, -up, MatrixOrder.Append)
                        e.Scale(sizx / 10, sizy / 10)

                        e.RotateAt(angleTens * 10, New PointF(pivotX, roty))

                        gr.Transform = e
                        Dim y1 As String
                        If CheckBox3.Checked = True Then
                            y1 = Persia.Number.ConvertToPersian(TextBox8.Text)
                        Else
                            y1 = TextBox8.Text
                        End If
                        Dim myb As SolidBrush = New SolidBrush(ColorDialog1.Color)
                        gr.Clear(MyBackColor)
                        gr.DrawString(y1, _
                        New Font(FontDialog1.Font.Name, 16, FontDialog1.Font.Style, GraphicsUnit.Pixel), _
                        myb, 0, 0)
                        rr(cr) = mybmp
                        cr = cr + 1
                        sab = sab - 1
                    End While

                    Dim turning As Boolean = True

                    While turning
                        ' The shrink test compares against speed but subtracts only speed / 2, and
                        ' the last step snaps to 1. With sizx at 10 and speed 4, the width runs 8,
                        ' 6, 4 and then 1, because 4 - 4 is not above 1.
                        If sizx - speed > 1 Then
                            sizx = sizx - speed / 2
                        Else
                            sizx = 1
                        End If
                        If sizy - speed > 1 Then
                            sizy = sizy - speed / 2
                        Else
                            sizy = 1
                        End If
                        ' The exit ends once both sizes are at 1 tenth and angleTens * 10 is a
                        ' whole number of turns. angleTens grows by 3 per frame, which is 30
                        ' degrees, so the last frame is upright at the smallest size.
                        If sizy = 1 Then
                            If sizx = 1 Then
                                If angleTens Mod 36 = 0 Then turning = False
                            End If

                        End If

                        If turning = True Then
                            angleTens = angleTens + 3
                        End If

                        ' pivotX moves right by one on every frame of this loop, including the
                        ' last. The hold frames above used its starting value.
                        pivotX = pivotX + 1

                        mybmp = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        Dim gr As Graphics = Graphics.FromImage(mybmp)

                        Dim e As New Matrix
                        e.Translate(righ, -up, MatrixOrder.Append)
                        e.Scale(sizx / 10, sizy / 10)

                        e.RotateAt(angleTens * 10, New PointF(pivotX, roty))

                        gr.Transform = e
                        Dim y1 As String
                        If CheckBox3.Checked = True Then
                            y1 = Persia.Number.ConvertToPersian(TextBox8.Text)
                        Else
                            y1 = TextBox8.Text
                        End If
                        Dim myb As SolidBrush = New SolidBrush(ColorDialog1.Color)
                        gr.Clear(MyBackColor)
                        gr.DrawString(y1, _
                        New Font(FontDialog1.Font.Name, 16, FontDialog1.Font.Style, GraphicsUnit.Pixel), _
                        myb, 0, 0)
                        rr(cr) = mybmp
                        cr = cr + 1
                    End While
                    FinishFrames()

                End If
                ' The fall drops up from its current value to upp with a step that grows as the
                ' gap closes, then holds, then resets up to hu. ce is the starting gap, and up is
                ' lowered by 1 before the loop begins.
                If ComboBox1.Text = "افتادن" Then

                    ' ce is Int16, so the starting gap is rounded to a whole number and must fit
                    ' in that type's range.
                    Dim ce As Int16 = up - upp
                    up = up - 1
                    ' ty is an Integer, so assigning the gap to it rounds any fraction that up has
                    ' picked up from earlier steps.
                    Dim ty As Integer = up - upp
                    Dim falling As Boolean = True

                    While falling
                        If up > upp Then
                            ' The step size is |(ce / 2 - ty / ce) * speed / ty|. With a starting
                            ' gap of 40 and speed 4, the first step, with ty at 39, is (20 -
                            ' 0.975) * 4 / 39, about 1.95; at ty 10 it is (20 - 0.25) * 4 / 10,
                            ' about 7.9. Once a step would reach or pass upp, up is set to upp. ty
                            ' is updated after this test and before the step, so from the second
                            ' frame on the test uses the gap as it was before the previous step.
                            If up - Math.Abs(((ce / 2 - (ty / ce)) * speed / ty)) > upp Then
                                ty = up - upp
                                up = up - Math.Abs(((ce / 2 - (ty / ce)) * speed / ty))
                            Else
                                up = upp
                            End If
                            fup = True
                            mud = CInt(up)
                            ' sab is re-armed on every falling frame, so the hold of
                            ' NumericUpDown4 * 20 frames starts only after landing. The landing
                            ' and hold frames are stored, and so is the finishing frame, drawn
                            ' with up already back at hu.
                            sab = NumericUpDown4.Value * 20
                        Else
                            If sab = 0 Then
                                up = hu
                                falling = False
                            Else
                                sab = sab - 1
                            End If
                        End If

                        mybmp = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        Dim gr As Graphics = Graphics.FromImage(mybmp)

                        Dim e As New Matrix
                        e.Translate(righ, -up, MatrixOrder.Append)
                        e.Scale(sizx / 10, sizy / 10)
                        e.RotateAt(NumericUpDown13.Value, New PointF(rotx, roty))
                        gr.Transform = e
                        Dim y1 As String
                        If CheckBox3.Checked = True Then
                            y1 = Persia.Number.ConvertToPersian(TextBox8.Text)
                        Else
                            y1 = TextBox8.Text
                        End If
                        Dim myb As SolidBrush = New SolidBrush(ColorDialog1.Color)
                        gr.Clear(MyBackColor)
                        gr.DrawString(y1, _
                        New Font(FontDialog1.Font.Name, 16, FontDialog1.Font.Style, GraphicsUnit.Pixel), _
                        myb, 0, 0)

                        rr(cr) = mybmp
                        cr = cr + 1
                    End While

                    FinishFrames()

                End If

                ' Every pass stores its frame here, up to index 9998, and once cr reaches 9999
                ' FinishFrames is called instead. A pass that has called FinishFrames, as the rotating entry,
                ' rotating exit and fall always do, stores nothing, so rr(1) keeps its finished
                ' frame. Nor is the whole text stored ahead of the entries below that reveal it.
                If Not ra Or ComboBox1.Text Like "ورود از*" Then
                ElseIf cr < 9999 Then
                    rr(cr) = mybmp
                    cr = cr + 1
                Else
                    FinishFrames()
                End If

                ' Entry from the bottom reveals mybmp row by row from the bottom up, with one
                ' frame per row of height. Frame j copies the bottom rty + 1 rows, and rty grows
                ' by speed. Pixels are copied only where some channel is above 0, so pure black in
                ' the source is left as the new bitmap holds it. With a height of 32 and speed 4,
                ' frames 0 to 7 show 1, 5 and so on up to 29 rows, and the remaining 24 frames
                ' show the whole image before the hold. This entry's name has no space before the
                ' direction word, but it still matches the Like prefix test above, so no plain
                ' frame is stored ahead of the reveal.
                If ComboBox1.Text = "ورود ازپایین" Then
                    ' rty ends at height * speed, so that product must fit in Int16, or the
                    ' addition overflows and the Catch ends generation. The k < anih guard lets
                    ' rty run past the height without reading outside the bitmap.
                    Dim rty As Int16 = 0
                    For j As Int16 = 0 To Settings1.Default.anih - 1
                        mybmp4 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)

                        For k As Int16 = 0 To rty
                            For i As Int16 = 0 To Settings1.Default.aniw - 1
                                If k < Settings1.Default.anih Then
                                    Dim nra As Color = mybmp.GetPixel(i, Settings1.Default.anih - 1 - k)
                                    If nra.R > 0 Or nra.G > 0 Or nra.B > 0 Then
                                        mybmp4.SetPixel(i, Settings1.Default.anih - 1 - k, nra)
                                    End If
                                End If
                            Next
                        Next
                        rty = rty + speed
                        rr(cr) = mybmp4
                        cr = cr + 1
                    Next
                    ' After the reveal, the text is drawn fresh sab more times as hold frames.
                    ' These use a solid ColorDialog1 brush on MyBackColor and the same matrix as
                    ' the main draw, and sab must be 0 or positive.
                    While sab <> 0

                        mybmp4 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        Dim gr As Graphics = Graphics.FromImage(mybmp4)

                        Dim e As New Matrix
                        e.Translate(righ, -up, MatrixOrder.Append)
                        e.Scale(sizx / 10, sizy / 10)
                        e.RotateAt(NumericUpDown13.Value, New PointF(rotx, roty))
                        gr.Transform = e
                        Dim y1 As String
                        If CheckBox3.Checked = True Then
                            y1 = Persia.Number.ConvertToPersian(TextBox8.Text)
                        Else
                            y1 = TextBox8.Text
                        End If
                        Dim myb As SolidBrush = New SolidBrush(ColorDialog1.Color)
                        gr.Clear(MyBackColor)
                        gr.DrawString(y1, _
                        New Font(FontDialog1.Font.Name, 16, FontDialog1.Font.Style, GraphicsUnit.Pixel), _
                        myb, 0, 0)
                        sab = sab - 1
                        rr(cr) = mybmp4
                        cr = cr + 1
                    End While
                    FinishFrames()
                End If
                ' Entry from the top is the same reveal, starting at row 0 and working down.
                If ComboBox1.Text = "ورود از بالا" Then
                    Dim rty As Int16 = 0
                    For j As Int16 = 0 To Settings1.Default.anih - 1
                        mybmp4 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)

                        For k As Int16 = 0 To rty
                            For i As Int16 = 0 To Settings1.Default.aniw - 1
                                If k < Settings1.Default.anih Then
                                    Dim nra As Color = mybmp.GetPixel(i, k)
                                    If nra.R > 0 Or nra.G > 0 Or nra.B > 0 Then
                                        mybmp4.SetPixel(i, k, nra)
                                    End If
                                End If
                            Next
                        Next
                        rty = rty + speed
                        rr(cr) = mybmp4
                        cr = cr + 1
                    Next
                    While sab <> 0

                        mybmp4 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        Dim gr As Graphics = Graphics.FromImage(mybmp4)

                        Dim e As New Matrix
                        e.Translate(righ, -up, MatrixOrder.Append)
                        e.Scale(sizx / 10, sizy / 10)
                        e.RotateAt(NumericUpDown13.Value, New PointF(rotx, roty))
                        gr.Transform = e
                        Dim y1 As String
                        If CheckBox3.Checked = True Then
                            y1 = Persia.Number.ConvertToPersian(TextBox8.Text)
                        Else
                            y1 = TextBox8.Text
                        End If
                        Dim myb As SolidBrush = New SolidBrush(ColorDialog1.Color)
                        gr.Clear(MyBackColor)
                        gr.DrawString(y1, _
                        New Font(FontDialog1.Font.Name, 16, FontDialog1.Font.Style, GraphicsUnit.Pixel), _
                        myb, 0, 0)
                        sab = sab - 1
                        rr(cr) = mybmp4
                        cr = cr + 1
                    End While
                    FinishFrames()
                End If
                ' Exit from the bottom draws the hold frames into mybmp first, then erases the
                ' image from the bottom up. Frame j keeps rows 0 to rty, with rty falling from
                ' height - 1 by speed, one frame per row. The wipe reads mybmp, which is the last
                ' hold frame, or, if sab was 0, the image from this pass's main draw. The k >= 0
                ' test covers rty going negative, and the frames from that point on copy nothing.
                If ComboBox1.Text = "خروج از پایین" Then
                    Dim rty As Int16 = Settings1.Default.anih - 1
                    While sab <> 0
                        mybmp = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        Dim gr As Graphics = Graphics.FromImage(mybmp)

                        Dim e As New Matrix
                        e.Translate(righ, -up, MatrixOrder.Append)
                        e.Scale(sizx / 10, sizy / 10)
                        e.RotateAt(NumericUpDown13.Value, New PointF(rotx, roty))
                        gr.Transform = e
                        Dim y1 As String
                        If CheckBox3.Checked = True Then
                            y1 = Persia.Number.ConvertToPersian(TextBox8.Text)
                        Else
                            y1 = TextBox8.Text
                        End If
                        Dim myb As SolidBrush = New SolidBrush(ColorDialog1.Color)
                        gr.Clear(MyBackColor)
                        gr.DrawString(y1, _
                        New Font(FontDialog1.Font.Name, 16, FontDialog1.Font.Style, GraphicsUnit.Pixel), _
                        myb, 0, 0)
                        sab = sab - 1
                        rr(cr) = mybmp
                        cr = cr + 1
                    End While
                    For j As Int16 = 0 To Settings1.Default.anih - 1
                        mybmp4 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        For k As Int16 = 0 To rty
                            For i As Int16 = 0 To Settings1.Default.aniw - 1
                                If k < Settings1.Default.anih Then
                                    If k >= 0 Then
                                        Dim nra As Color = mybmp.GetPixel(i, k)
                                        If nra.R > 0 Or nra.G > 0 Or nra.B > 0 Then
                                            mybmp4.SetPixel(i, k, nra)
                                        End If
                                    End If
                                End If
                            Next
                        Next
                        rty = rty - speed
                        rr(cr) = mybmp4
                        cr = cr + 1
                    Next
                    FinishFrames()

                End If
                ' Exit from the top keeps the bottom rty + 1 rows instead, so the image is erased
                ' from the top down after the hold frames.
                If ComboBox1.Text = "خروج از بالا" Then
                    Dim rty As Int16 = Settings1.Default.anih - 1
                    While sab <> 0
                        mybmp = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        Dim gr As Graphics = Graphics.FromImage(mybmp)

                        Dim e As New Matrix
                        e.Translate(righ, -up, MatrixOrder.Append)
                        e.Scale(sizx / 10, sizy / 10)
                        e.RotateAt(NumericUpDown13.Value, New PointF(rotx, roty))
                        gr.Transform = e
                        Dim y1 As String
                        If CheckBox3.Checked = True Then
                            y1 = Persia.Number.ConvertToPersian(TextBox8.Text)
                        Else
                            y1 = TextBox8.Text
                        End If
                        Dim myb As SolidBrush = New SolidBrush(ColorDialog1.Color)
                        gr.Clear(MyBackColor)
                        gr.DrawString(y1, _
                        New Font(FontDialog1.Font.Name, 16, FontDialog1.Font.Style, GraphicsUnit.Pixel), _
                        myb, 0, 0)
                        sab = sab - 1
                        rr(cr) = mybmp
                        cr = cr + 1
                    End While
                    For j As Int16 = 0 To Settings1.Default.anih - 1
                        mybmp4 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        For k As Int16 = 0 To rty
                            For i As Int16 = 0 To Settings1.Default.aniw - 1
                                If k < Settings1.Default.anih Then
                                    If k >= 0 Then
                                        Dim nra As Color = mybmp.GetPixel(i, Settings1.Default.anih - 1 - k)
                                        If nra.R > 0 Or nra.G > 0 Or nra.B > 0 Then
                                            mybmp4.SetPixel(i, Settings1.Default.anih - 1 - k, nra)
                                        End If
                                    End If
                                End If
                            Next
                        Next
                        rty = rty - speed
                        rr(cr) = mybmp4
                        cr = cr + 1
                    Next
                    FinishFrames()

                End If
                ' Entry from the right reveals columns from the right edge leftward, one frame per
                ' column of width, with rty growing by speed. The same non-black copy rule and
                ' Int16 limit apply.
                If ComboBox1.Text = "ورود از راست" Then
                    Dim rty As Int16 = 0
                    For j As Int16 = 0 To Settings1.Default.aniw - 1
                        mybmp4 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        For k As Int16 = 0 To rty
                            For i As Int16 = 0 To Settings1.Default.anih - 1
                                If k < Settings1.Default.aniw Then
                                    Dim nra As Color = mybmp.GetPixel(Settings1.Default.aniw - 1 - k, i)
                                    If nra.R > 0 Or nra.G > 0 Or nra.B > 0 Then
                                        mybmp4.SetPixel(Settings1.Default.aniw - 1 - k, i, nra)
                                    End If
                                End If
                            Next
                        Next
                        rty = rty + speed
                        rr(cr) = mybmp4
                        cr = cr + 1
                    Next
                    While sab <> 0
                        mybmp4 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        Dim gr As Graphics = Graphics.FromImage(mybmp4)

                        Dim e As New Matrix
                        e.Translate(righ, -up, MatrixOrder.Append)
                        e.Scale(sizx / 10, sizy / 10)
                        e.RotateAt(NumericUpDown13.Value, New PointF(rotx, roty))
                        gr.Transform = e
                        Dim y1 As String
                        If CheckBox3.Checked = True Then
                            y1 = Persia.Number.ConvertToPersian(TextBox8.Text)
                        Else
                            y1 = TextBox8.Text
                        End If
                        Dim myb As SolidBrush = New SolidBrush(ColorDialog1.Color)
                        gr.Clear(MyBackColor)
                        gr.DrawString(y1, _
                        New Font(FontDialog1.Font.Name, 16, FontDialog1.Font.Style, GraphicsUnit.Pixel), _
                        myb, 0, 0)
                        sab = sab - 1
                        rr(cr) = mybmp4
                        cr = cr + 1
                    End While
                    FinishFrames()

                End If
                ' Entry from the left reveals columns from x = 0 rightward under the same rules.
                If ComboBox1.Text = "ورود از چپ" Then
                    Dim rty As Int16 = 0
                    For j As Int16 = 0 To Settings1.Default.aniw - 1
                        mybmp4 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        For k As Int16 = 0 To rty
                            For i As Int16 = 0 To Settings1.Default.anih - 1
                                If k < Settings1.Default.aniw Then
                                    Dim nra As Color = mybmp.GetPixel(k, i)
                                    If nra.R > 0 Or nra.G > 0 Or nra.B > 0 Then
                                        mybmp4.SetPixel(k, i, nra)
                                    End If
                                End If
                            Next
                        Next
                        rty = rty + speed
                        rr(cr) = mybmp4
                        cr = cr + 1
                    Next

                    While sab <> 0
                        mybmp4 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        Dim gr As Graphics = Graphics.FromImage(mybmp4)

                        Dim e As New Matrix
                        e.Translate(righ, -up, MatrixOrder.Append)
                        e.Scale(sizx / 10, sizy / 10)
                        e.RotateAt(NumericUpDown13.Value, New PointF(rotx, roty))
                        gr.Transform = e
                        Dim y1 As String
                        If CheckBox3.Checked = True Then
                            y1 = Persia.Number.ConvertToPersian(TextBox8.Text)
                        Else
                            y1 = TextBox8.Text
                        End If
                        Dim myb As SolidBrush = New SolidBrush(ColorDialog1.Color)
                        gr.Clear(MyBackColor)
                        gr.DrawString(y1, _
                        New Font(FontDialog1.Font.Name, 16, FontDialog1.Font.Style, GraphicsUnit.Pixel), _
                        myb, 0, 0)
                        sab = sab - 1
                        rr(cr) = mybmp4
                        cr = cr + 1
                    End While
                    FinishFrames()

                End If
                ' Exit from the right keeps columns 0 to rty, so after the hold frames the columns
                ' vanish from the right edge inward.
                If ComboBox1.Text = "خروج از راست" Then
                    Dim rty As Int16 = Settings1.Default.aniw - 1
                    While sab <> 0
                        mybmp = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        Dim gr As Graphics = Graphics.FromImage(mybmp)

                        Dim e As New Matrix
                        e.Translate(righ, -up, MatrixOrder.Append)
                        e.Scale(sizx / 10, sizy / 10)
                        e.RotateAt(NumericUpDown13.Value, New PointF(rotx, roty))
                        gr.Transform = e
                        Dim y1 As String
                        If CheckBox3.Checked = True Then
                            y1 = Persia.Number.ConvertToPersian(TextBox8.Text)
                        Else
                            y1 = TextBox8.Text
                        End If
                        Dim myb As SolidBrush = New SolidBrush(ColorDialog1.Color)
                        gr.Clear(MyBackColor)
                        gr.DrawString(y1, _
                        New Font(FontDialog1.Font.Name, 16, FontDialog1.Font.Style, GraphicsUnit.Pixel), _
                        myb, 0, 0)
                        sab = sab - 1
                        rr(cr) = mybmp
                        cr = cr + 1
                    End While
                    For j As Int16 = 0 To Settings1.Default.aniw - 1
                        mybmp4 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        For k As Int16 = 0 To rty
                            For i As Int16 = 0 To Settings1.Default.anih - 1
                                If k < Settings1.Default.aniw Then
                                    If k >= 0 Then
                                        Dim nra As Color = mybmp.GetPixel(k, i)
                                        If nra.R > 0 Or nra.G > 0 Or nra.B > 0 Then
                                            mybmp4.SetPixel(k, i, nra)
                                        End If
                                    End If
                                End If
                            Next
                        Next
                        rty = rty - speed
                        rr(cr) = mybmp4
                        cr = cr + 1
                    Next
                    FinishFrames()

                End If
                ' Exit from the left keeps the rightmost rty + 1 columns, so it erases from the
                ' left edge inward.
                If ComboBox1.Text = "خروج از چپ" Then
                    Dim rty As Int16 = Settings1.Default.aniw - 1
                    While sab <> 0
                        mybmp = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        Dim gr As Graphics = Graphics.FromImage(mybmp)

                        Dim e As New Matrix
                        e.Translate(righ, -up, MatrixOrder.Append)
                        e.Scale(sizx / 10, sizy / 10)
                        e.RotateAt(NumericUpDown13.Value, New PointF(rotx, roty))
                        gr.Transform = e
                        Dim y1 As String
                        If CheckBox3.Checked = True Then
                            y1 = Persia.Number.ConvertToPersian(TextBox8.Text)
                        Else
                            y1 = TextBox8.Text
                        End If
                        Dim myb As SolidBrush = New SolidBrush(ColorDialog1.Color)
                        gr.Clear(MyBackColor)
                        gr.DrawString(y1, _
                        New Font(FontDialog1.Font.Name, 16, FontDialog1.Font.Style, GraphicsUnit.Pixel), _
                        myb, 0, 0)
                        sab = sab - 1
                        rr(cr) = mybmp
                        cr = cr + 1
                    End While
                    For j As Int16 = 0 To Settings1.Default.aniw - 1
                        mybmp4 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        For k As Int16 = 0 To rty
                            For i As Int16 = 0 To Settings1.Default.anih - 1
                                If k < Settings1.Default.aniw Then
                                    If k >= 0 Then
                                        Dim nra As Color = mybmp.GetPixel(Settings1.Default.aniw - 1 - k, i)
                                        If nra.R > 0 Or nra.G > 0 Or nra.B > 0 Then
                                            mybmp4.SetPixel(Settings1.Default.aniw - 1 - k, i, nra)
                                        End If
                                    End If
                                End If
                            Next
                        Next
                        rty = rty - speed
                        rr(cr) = mybmp4
                        cr = cr + 1
                    Next
                    FinishFrames()

                End If

                ' Entry from the vertical centre opens a band outward. Frame z copies rows anih /
                ' 2 to j and their mirror rows anih - 1 - k, with j growing by speed. The / gives
                ' a Double, and the conversion to Int16 rounds halves to even, so a height of 33
                ' starts at row 16. With a height of 32 there are 16 frames, and the first one
                ' copies rows 16 and 15.
                If ComboBox1.Text = "ورود از وسط عمودی" Then
                    Dim j As Int16 = Settings1.Default.anih / 2
                    For z As Int16 = Settings1.Default.anih / 2 To Settings1.Default.anih - 1
                        mybmp4 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        For k As Int16 = Settings1.Default.anih / 2 To j
                            For i As Int16 = 0 To Settings1.Default.aniw - 1

                                If k < Settings1.Default.anih Then
                                    Dim nra As Color = mybmp.GetPixel(i, Settings1.Default.anih - 1 - k)
                                    If nra.R > 0 Or nra.G > 0 Or nra.B > 0 Then
                                        mybmp4.SetPixel(i, Settings1.Default.anih - 1 - k, nra)
                                    End If
                                End If
                                If k < Settings1.Default.anih Then
                                    Dim nra As Color = mybmp.GetPixel(i, k)
                                    If nra.R > 0 Or nra.G > 0 Or nra.B > 0 Then
                                        mybmp4.SetPixel(i, k, nra)
                                    End If
                                End If

                            Next
                        Next
                        j = j + speed
                        rr(cr) = mybmp4
                        cr = cr + 1
                    Next
                    While sab <> 0
                        mybmp4 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        Dim gr As Graphics = Graphics.FromImage(mybmp4)

                        Dim e As New Matrix
                        e.Translate(righ, -up, MatrixOrder.Append)
                        e.Scale(sizx / 10, sizy / 10)
                        e.RotateAt(NumericUpDown13.Value, New PointF(rotx, roty))
                        gr.Transform = e
                        Dim y1 As String
                        If CheckBox3.Checked = True Then
                            y1 = Persia.Number.ConvertToPersian(TextBox8.Text)
                        Else
                            y1 = TextBox8.Text
                        End If
                        Dim myb As SolidBrush = New SolidBrush(ColorDialog1.Color)
                        gr.Clear(MyBackColor)
                        gr.DrawString(y1, _
                        New Font(FontDialog1.Font.Name, 16, FontDialog1.Font.Style, GraphicsUnit.Pixel), _
                        myb, 0, 0)
                        sab = sab - 1
                        rr(cr) = mybmp4
                        cr = cr + 1
                    End While
                    FinishFrames()

                End If
                ' Exit from the vertical centre keeps the top rty + 1 rows and the bottom rty + 1
                ' rows. As rty falls, a gap opens at the centre and the text shrinks toward both
                ' edges. The loop runs from 0 to anih / 2 inclusive, so for an even height it
                ' makes one more frame than the entry from the centre.
                If ComboBox1.Text = "خروج از وسط عمودی" Then
                    Dim rty As Int16 = Settings1.Default.anih / 2 - 1
                    While sab <> 0
                        mybmp = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        Dim gr As Graphics = Graphics.FromImage(mybmp)

                        Dim e As New Matrix
                        e.Translate(righ, -up, MatrixOrder.Append)
                        e.Scale(sizx / 10, sizy / 10)
                        e.RotateAt(NumericUpDown13.Value, New PointF(rotx, roty))
                        gr.Transform = e
                        Dim y1 As String
                        If CheckBox3.Checked = True Then
                            y1 = Persia.Number.ConvertToPersian(TextBox8.Text)
                        Else
                            y1 = TextBox8.Text
                        End If
                        Dim myb As SolidBrush = New SolidBrush(ColorDialog1.Color)
                        gr.Clear(MyBackColor)
                        gr.DrawString(y1, _
                        New Font(FontDialog1.Font.Name, 16, FontDialog1.Font.Style, GraphicsUnit.Pixel), _
                        myb, 0, 0)
                        sab = sab - 1
                        rr(cr) = mybmp
                        cr = cr + 1
                    End While
                    For j As Int16 = 0 To Settings1.Default.anih / 2
                        mybmp4 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        For k As Int16 = 0 To rty
                            For i As Int16 = 0 To Settings1.Default.aniw - 1
                                If k < Settings1.Default.anih Then
                                    If k >= 0 Then
                                        Dim nra As Color = mybmp.GetPixel(i, k)
                                        If nra.R > 0 Or nra.G > 0 Or nra.B > 0 Then
                                            mybmp4.SetPixel(i, k, nra)
                                        End If
                                    End If
                                End If
                                If k < Settings1.Default.anih Then
                                    If k >= 0 Then
                                        Dim nra As Color = mybmp.GetPixel(i, Settings1.Default.anih - 1 - k)
                                        If nra.R > 0 Or nra.G > 0 Or nra.B > 0 Then
                                            mybmp4.SetPixel(i, Settings1.Default.anih - 1 - k, nra)
                                        End If
                                    End If
                                End If
                            Next
                        Next
                        rty = rty - speed
                        rr(cr) = mybmp4
                        cr = cr + 1
                    Next
                    FinishFrames()

                End If
                ' Entry from the horizontal centre does the same across columns, opening from x =
                ' aniw / 2 toward both sides.
                If ComboBox1.Text = "ورود از وسط افقی" Then
                    Dim j As Int16 = Settings1.Default.aniw / 2
                    For z As Int16 = Settings1.Default.aniw / 2 To Settings1.Default.aniw - 1
                        mybmp4 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        For k As Int16 = Settings1.Default.aniw / 2 To j
                            For i As Int16 = 0 To Settings1.Default.anih - 1

                                If k < Settings1.Default.aniw Then
                                    Dim nra As Color = mybmp.GetPixel(Settings1.Default.aniw - 1 - k, i)
                                    If nra.R > 0 Or nra.G > 0 Or nra.B > 0 Then
                                        mybmp4.SetPixel(Settings1.Default.aniw - 1 - k, i, nra)
                                    End If
                                End If
                                If k < Settings1.Default.aniw Then
                                    Dim nra As Color = mybmp.GetPixel(k, i)
                                    If nra.R > 0 Or nra.G > 0 Or nra.B > 0 Then
                                        mybmp4.SetPixel(k, i, nra)
                                    End If
                                End If

                            Next
                        Next
                        j = j + speed
                        rr(cr) = mybmp4
                        cr = cr + 1
                    Next
                    While sab <> 0
                        mybmp4 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        Dim gr As Graphics = Graphics.FromImage(mybmp4)

                        Dim e As New Matrix
                        e.Translate(righ, -up, MatrixOrder.Append)
                        e.Scale(sizx / 10, sizy / 10)
                        e.RotateAt(NumericUpDown13.Value, New PointF(rotx, roty))
                        gr.Transform = e
                        Dim y1 As String
                        If CheckBox3.Checked = True Then
                            y1 = Persia.Number.ConvertToPersian(TextBox8.Text)
                        Else
                            y1 = TextBox8.Text
                        End If
                        Dim myb As SolidBrush = New SolidBrush(ColorDialog1.Color)
                        gr.Clear(MyBackColor)
                        gr.DrawString(y1, _
                        New Font(FontDialog1.Font.Name, 16, FontDialog1.Font.Style, GraphicsUnit.Pixel), _
                        myb, 0, 0)
                        sab = sab - 1
                        rr(cr) = mybmp4
                        cr = cr + 1
                    End While
                    FinishFrames()

                End If
                ' Exit from the horizontal centre keeps the leftmost and rightmost ty + 1 columns
                ' over aniw / 2 frames after the hold, so the gap opens at the centre and widens
                ' toward both sides.
                If ComboBox1.Text = "خروج از وسط افقی" Then
                    Dim ty As Int16 = Settings1.Default.aniw / 2 - 1
                    While sab <> 0
                        mybmp = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        Dim gr As Graphics = Graphics.FromImage(mybmp)

                        Dim e As New Matrix
                        e.Translate(righ, -up, MatrixOrder.Append)
                        e.Scale(sizx / 10, sizy / 10)
                        e.RotateAt(NumericUpDown13.Value, New PointF(rotx, roty))
                        gr.Transform = e
                        Dim y1 As String
                        If CheckBox3.Checked = True Then
                            y1 = Persia.Number.ConvertToPersian(TextBox8.Text)
                        Else
                            y1 = TextBox8.Text
                        End If
                        Dim myb As SolidBrush = New SolidBrush(ColorDialog1.Color)
                        gr.Clear(MyBackColor)
                        gr.DrawString(y1, _
                        New Font(FontDialog1.Font.Name, 16, FontDialog1.Font.Style, GraphicsUnit.Pixel), _
                        myb, 0, 0)
                        sab = sab - 1
                        rr(cr) = mybmp
                        cr = cr + 1
                    End While
                    For j As Int16 = 0 To Settings1.Default.aniw / 2 - 1
                        mybmp4 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        For k As Int16 = 0 To ty

                            For i As Int16 = 0 To Settings1.Default.anih - 1
                                If k < Settings1.Default.aniw Then
                                    If k >= 0 Then
                                        Dim nra As Color = mybmp.GetPixel(k, i)
                                        If nra.R > 0 Or nra.G > 0 Or nra.B > 0 Then
                                            mybmp4.SetPixel(k, i, nra)
                                        End If
                                    End If
                                End If
                                If k < Settings1.Default.aniw Then
                                    If k >= 0 Then
                                        Dim nra As Color = mybmp.GetPixel(Settings1.Default.aniw - 1 - k, i)
                                        If nra.R > 0 Or nra.G > 0 Or nra.B > 0 Then
                                            mybmp4.SetPixel(Settings1.Default.aniw - 1 - k, i, nra)
                                        End If
                                    End If
                                End If
                            Next
                        Next
                        ty = ty - speed
                        rr(cr) = mybmp4
                        cr = cr + 1
                    Next
                    FinishFrames()

                End If

                ' Entry from both sides reveals columns from the left and right edges together
                ' until they meet at the centre, with one frame per column of width. With a width
                ' of 64 and speed 4, the sides meet after 8 frames and the other 56 frames show
                ' the full image. The item name ends in a space, which ComboBox1.Text must match
                ' exactly.
                If ComboBox1.Text = "ورود از چپ و راست " Then
                    Dim rty As Int16 = 0
                    For j As Int16 = 0 To Settings1.Default.aniw - 1
                        mybmp4 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        For k As Int16 = 0 To rty
                            For i As Int16 = 0 To Settings1.Default.anih - 1
                                If k < Settings1.Default.aniw Then
                                    Dim nra As Color = mybmp.GetPixel(Settings1.Default.aniw - 1 - k, i)
                                    If nra.R > 0 Or nra.G > 0 Or nra.B > 0 Then
                                        mybmp4.SetPixel(Settings1.Default.aniw - 1 - k, i, nra)
                                    End If
                                End If
                                If k < Settings1.Default.aniw Then
                                    Dim nra As Color = mybmp.GetPixel(k, i)
                                    If nra.R > 0 Or nra.G > 0 Or nra.B > 0 Then
                                        mybmp4.SetPixel(k, i, nra)
                                    End If
                                End If
                            Next
                        Next
                        rty = rty + speed
                        rr(cr) = mybmp4
                        cr = cr + 1
                    Next
                    While sab <> 0
                        mybmp4 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        Dim gr As Graphics = Graphics.FromImage(mybmp4)

                        Dim e As New Matrix
                        e.Translate(righ, -up, MatrixOrder.Append)
                        e.Scale(sizx / 10, sizy / 10)
                        e.RotateAt(NumericUpDown13.Value, New PointF(rotx, roty))
                        gr.Transform = e
                        Dim y1 As String
                        If CheckBox3.Checked = True Then
                            y1 = Persia.Number.ConvertToPersian(TextBox8.Text)
                        Else
                            y1 = TextBox8.Text
                        End If
                        Dim myb As SolidBrush = New SolidBrush(ColorDialog1.Color)
                        gr.Clear(MyBackColor)
                        gr.DrawString(y1, _
                        New Font(FontDialog1.Font.Name, 16, FontDialog1.Font.Style, GraphicsUnit.Pixel), _
                        myb, 0, 0)
                        sab = sab - 1
                        rr(cr) = mybmp4
                        cr = cr + 1
                    End While
                    FinishFrames()
                End If

                ' The same entry's block above ends with FinishFrames, which clears ra, so this one does
                ' not build its frames a second time.
                If ComboBox1.Text = "ورود از راست" And ra Then
                    Dim rty As Int16 = 0
                    For j As Int16 = 0 To Settings1.Default.aniw - 1
                        mybmp4 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        For k As Int16 = 0 To rty
                            For i As Int16 = 0 To Settings1.Default.anih - 1
                                If k < Settings1.Default.aniw Then
                                    Dim nra As Color = mybmp.GetPixel(Settings1.Default.aniw - 1 - k, i)
                                    If nra.R > 0 Or nra.G > 0 Or nra.B > 0 Then
                                        mybmp4.SetPixel(Settings1.Default.aniw - 1 - k, i, nra)
                                    End If
                                End If

                            Next
                        Next
                        rty = rty + speed
                        rr(cr) = mybmp4
                        cr = cr + 1
                    Next
                    While sab <> 0
                        mybmp4 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        Dim gr As Graphics = Graphics.FromImage(mybmp4)

                        Dim e As New Matrix
                        e.Translate(righ, -up, MatrixOrder.Append)
                        e.Scale(sizx / 10, sizy / 10)
                        e.RotateAt(NumericUpDown13.Value, New PointF(rotx, roty))
                        gr.Transform = e
                        Dim y1 As String
                        If CheckBox3.Checked = True Then
                            y1 = Persia.Number.ConvertToPersian(TextBox8.Text)
                        Else
                            y1 = TextBox8.Text
                        End If
                        Dim myb As SolidBrush = New SolidBrush(ColorDialog1.Color)
                        gr.Clear(MyBackColor)
                        gr.DrawString(y1, _
                        New Font(FontDialog1.Font.Name, 16, FontDialog1.Font.Style, GraphicsUnit.Pixel), _
                        myb, 0, 0)
                        sab = sab - 1
                        rr(cr) = mybmp4
                        cr = cr + 1
                    End While
                    FinishFrames()
                End If


                ' The item "1" runs the same right-edge reveal as entry from the right. It does
                ' not match the entry prefix test above, so the full frame of this pass is stored
                ' before the reveal frames.
                If ComboBox1.Text = "1" Then
                    mybmp4 = mybmp.Clone(New Rectangle(0, 0, mybmp.Width, mybmp.Height), Imaging.PixelFormat.Format24bppRgb)
                    Dim rty As Int16 = 0
                    For j As Int16 = 0 To Settings1.Default.aniw - 1
                        mybmp4 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        For k As Int16 = 0 To rty
                            For i As Int16 = 0 To Settings1.Default.anih - 1
                                If k < Settings1.Default.aniw Then
                                    Dim nra As Color = mybmp.GetPixel(Settings1.Default.aniw - 1 - k, i)
                                    If nra.R > 0 Or nra.G > 0 Or nra.B > 0 Then
                                        mybmp4.SetPixel(Settings1.Default.aniw - 1 - k, i, nra)
                                    End If
                                End If
                            Next
                        Next
                        rty = rty + speed
                        rr(cr) = mybmp4
                        cr = cr + 1
                    Next
                    While sab <> 0
                        mybmp4 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                        Dim gr As Graphics = Graphics.FromImage(mybmp4)

                        Dim e As New Matrix
                        e.Translate(righ, -up, MatrixOrder.Append)
                        e.Scale(sizx / 10, sizy / 10)
                        e.RotateAt(NumericUpDown13.Value, New PointF(rotx, roty))
                        gr.Transform = e
                        Dim y1 As String
                        If CheckBox3.Checked = True Then
                            y1 = Persia.Number.ConvertToPersian(TextBox8.Text)
                        Else
                            y1 = TextBox8.Text
                        End If
                        Dim myb As SolidBrush = New SolidBrush(ColorDialog1.Color)
                        gr.Clear(MyBackColor)
                        gr.DrawString(y1, _
                        New Font(FontDialog1.Font.Name, 16, FontDialog1.Font.Style, GraphicsUnit.Pixel), _
                        myb, 0, 0)
                        sab = sab - 1
                        rr(cr) = mybmp4
                        cr = cr + 1
                    End While
                    FinishFrames()
                End If

            End While
        Catch ex As Exception

        End Try
    End Function

End Class
