/*
 * Implements a rotary dial that maps an angle of 0 to 270 degrees onto a timer of 0 to 60 seconds
 * through the factor 0.22222222 (270 × 0.22222222 ≈ 60). Dragging with the left mouse button turns
 * the dial around a centre captured on load, and each move pushes the resulting value to
 * MainWindow.timerValue. Typing digits into the timerValue text box drives DialAngle the other
 * way. Each DialAngle change rewrites that text, so the text handler checks for its own echo.
 * Every handler catches exceptions and logs them through MainWindow.logFile.
 */
using System;
using System.ComponentModel;
using System.Linq;
using System.Text.RegularExpressions;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;

namespace PritaFen.Controls
{
    public partial class KnobControl : UserControl, INotifyPropertyChanged
    {
        /// <summary>
        /// Set on left-button press and cleared on release; mouse moves turn the dial only while it
        /// is true.
        /// </summary>
        bool startedInsideDial;
        RotateTransform rotate;
        /// <summary>
        /// from and to are successive drag positions relative to master_grid; center is half of
        /// grid_dial's size, taken once on load.
        /// </summary>
        Point from, to, center;

        private double _DialAngle;

        public double DialAngle
        {
            get { return _DialAngle; }
            set
            {
                // Skipping equal values avoids raising PropertyChanged and rewriting the text box
                // when nothing changed.
                if (_DialAngle != value)
                {
                    _DialAngle = value;
                    this.OnPropertychanged("DialAngle");
                }
            }
        }

        public int TimerValue { get; set; }

        public KnobControl()
        {
            this.InitializeComponent();
            this.DataContext = this;
            this.timerValue.Text = "0";
        }

        public event PropertyChangedEventHandler PropertyChanged;
        /// <summary>
        /// Besides raising PropertyChanged, this recomputes TimerValue from DialAngle on every
        /// notification; for example an angle of 100 gives 22.22, which converts to 22. The text
        /// box is written only while the angle lies in 0 to 270, so an out-of-range angle leaves
        /// the previous text.
        /// </summary>
        private void OnPropertychanged([System.Runtime.CompilerServices.CallerMemberName] string propertyName = null)
        {
            if (this.PropertyChanged != null)
                PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
            this.TimerValue = Convert.ToInt32(this.DialAngle * 0.22222222);
            if (this._DialAngle >= 0 && this._DialAngle <= 270)
            {
                this.timerValue.Text = TimerValue.ToString();
            }
        }

        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            try
            {
                // Computed once here, so if the dial is resized later, drag angles are still
                // measured around this stored point.
                center = new Point(grid_dial.ActualWidth / 2, grid_dial.ActualHeight / 2);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "Window_Loaded - KnobControl", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        private void canvas_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            try
            {
                from = e.GetPosition(master_grid);
                startedInsideDial = true;
                e.GetPosition(grid_dial);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "canvas_MouseLeftButtonDown - KnobControl", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        private void canvas_MouseMove(object sender, MouseEventArgs e)
        {
            try
            {
                if (e.LeftButton == MouseButtonState.Pressed && startedInsideDial)
                {

                    to = e.GetPosition(master_grid);
                    // Signed angle between -180 and 180 degrees from the previous point to the
                    // current one around the centre, so each move adds only the increment since
                    // the last event.
                    double d = Vector.AngleBetween(from - center, to - center);
                    if (this._DialAngle >= 0 && this._DialAngle <= 270)
                    {
                        rotate = grid_dial.RenderTransform as RotateTransform;
                        if (rotate == null)
                        {
                            rotate = new RotateTransform(d, dial.ActualWidth / 2 - Canvas.GetLeft(dial), dial.ActualHeight / 2 - Canvas.GetTop(dial));
                            dial.RenderTransform = rotate;
                        }
                        else
                        {
                            rotate.Angle = rotate.Angle + d;
                        }
                        // Advancing the anchor makes the next move measure from here rather than
                        // from the press point.
                        from = to;
                    }
                    else
                    {
                        // Once out of range, the angle is pulled back to the nearest bound instead
                        // of rotating further.
                        if (this._DialAngle < 0)
                        {
                            this.DialAngle = 0;
                        }
                        if (this._DialAngle > 270)
                        {
                            this.DialAngle = 270;
                        }
                    }

                    // The shared timer value follows the dial on every drag move.
                    MainWindow.timerValue = Convert.ToInt32(this.DialAngle * 0.22222222);
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "canvas_MouseMove - KnobControl", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        private void canvas_MouseLeftButtonUp(object sender, MouseButtonEventArgs e)
        {
            try
            {
                // Ends the drag, then clamps the angle and republishes the timer only if it left 0
                // to 270.
                startedInsideDial = false;
                if (this._DialAngle < 0)
                {
                    this.DialAngle = 0;
                    MainWindow.timerValue = Convert.ToInt32(this.DialAngle * 0.22222222);
                }
                if (this._DialAngle > 270)
                {
                    this.DialAngle = 270;
                    MainWindow.timerValue = Convert.ToInt32(this.DialAngle * 0.22222222);
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "canvas_MouseLeftButtonUp - KnobControl", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        private void NumberValidationTextBox(object sender, TextCompositionEventArgs e)
        {
            try
            {
                // Marking the input handled blocks any composed text containing a non-digit, so
                // typing lets only digits through.
                Regex regex = new Regex("[^0-9]+");
                e.Handled = regex.IsMatch(e.Text);
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "NumberValidationTextBox - KnobControl", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        private void TimerValue_TextChanged(object sender, TextChangedEventArgs e)
        {
            try
            {
                if (!String.IsNullOrEmpty(this.timerValue.Text))
                {
                    // Convert.ToInt32 throws on text too large for an int; that lands in the catch
                    // and is logged.
                    if (Convert.ToInt32(this.timerValue.Text) > 60)
                    {
                        MainWindow.TOAST_NOTIFICATION.ShowWarning("Timer value cannot be greater than 60 seconds");
                    }

                    // When the text already equals TimerValue, the change came from
                    // OnPropertychanged, so the dial is left alone; this stops a loop between text
                    // and angle.
                    if (this.timerValue.Text != (TimerValue).ToString())
                    {
                        int tV = Convert.ToInt32(this.timerValue.Text);
                        if (tV >= 0 && tV <= 60)
                        {
                            int timer = Convert.ToInt32(this.timerValue.Text);
                            // For example 30 gives 135 degrees, and 135 × 0.22222222 rounds back
                            // to 30.
                            this.DialAngle = (timer) / 0.22222222;
                        }
                        else
                        {
                            double d = 0;
                            if (tV > 60)
                            {
                                // Rewriting the text re-enters this handler with 60, which then
                                // maps to 270 on that pass as well.
                                this.timerValue.Text = "60";
                                d = 270;
                            }
                            if (tV < 0)
                            {
                                this.timerValue.Text = "";
                                d = 0;
                            }
                            this.DialAngle = d;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "TimerValue_TextChanged - KnobControl", " ", ex.Message, DateTime.Now.ToString());
            }
        }
    }
}
