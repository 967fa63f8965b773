/*
 * Extends TextBox with XAML-settable options and several input behaviours. When numeric mode is
 * on, typed characters are filtered. All text is selected on keyboard focus and on every mouse-up.
 * When UpdateBindingOnEnterKeyPress is set, the Enter key pushes the Text binding to its source.
 * Copy and Cut are redirected through the box's own command bindings, which give Tag priority over
 * the selection.
 */
#pragma warning disable

using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Data;
using Microsoft.VisualBasic.CompilerServices;

namespace GalviNor.CustomControls
{
   public class CustomTextBox : TextBox
    {

        /// <summary>
        /// Assigned in the static constructor, which runs before any instance exists, so the
        /// accessors below always see it registered.
        /// </summary>
        public static DependencyProperty UpdateBindingOnEnterKeyPressProperty;

        public bool UpdateBindingOnEnterKeyPress
        {
            // The stored value is converted with Conversions.ToBoolean and defaults to false.
            get { return Conversions.ToBoolean(GetValue(UpdateBindingOnEnterKeyPressProperty)); }
            set { SetValue(UpdateBindingOnEnterKeyPressProperty, value); }
        }

        // Settings the screens' XAML gives the box. IsNumeric (with AllowSN for an exponent) keeps
        // typed text to number characters, MaxChars is the MaxLength and ControlCustomTemplate, when
        // found, replaces the template; the others are held for the screens that set them.
        public static readonly DependencyProperty IsNumericProperty = DependencyProperty.Register("IsNumeric", typeof(bool), typeof(CustomTextBox), new PropertyMetadata(false));
        public static readonly DependencyProperty AllowSNProperty = DependencyProperty.Register("AllowSN", typeof(bool), typeof(CustomTextBox), new PropertyMetadata(false));
        public static readonly DependencyProperty MaxCharsProperty = DependencyProperty.Register("MaxChars", typeof(int), typeof(CustomTextBox), new PropertyMetadata(0, (d, e) => ((TextBox)d).MaxLength = (int)e.NewValue));
        public static readonly DependencyProperty PreserveMaxCharsProperty = DependencyProperty.Register("PreserveMaxChars", typeof(bool), typeof(CustomTextBox), new PropertyMetadata(false));
        public static readonly DependencyProperty ControlCustomTemplateProperty = DependencyProperty.Register("ControlCustomTemplate", typeof(ControlTemplate), typeof(CustomTextBox), new PropertyMetadata(null, (d, e) => { if (e.NewValue is not null) ((Control)d).Template = (ControlTemplate)e.NewValue; }));
        public static readonly DependencyProperty LanguageSelectionProperty = DependencyProperty.Register("LanguageSelection", typeof(string), typeof(CustomTextBox), new PropertyMetadata(null));
        public static readonly DependencyProperty MinDigitsToRightProperty = DependencyProperty.Register("MinDigitsToRight", typeof(int), typeof(CustomTextBox), new PropertyMetadata(0));
        public static readonly DependencyProperty MaxDigitsToRightProperty = DependencyProperty.Register("MaxDigitsToRight", typeof(int), typeof(CustomTextBox), new PropertyMetadata(0));

        public bool IsNumeric
        {
            get { return (bool)GetValue(IsNumericProperty); }
            set { SetValue(IsNumericProperty, value); }
        }

        public bool AllowSN
        {
            get { return (bool)GetValue(AllowSNProperty); }
            set { SetValue(AllowSNProperty, value); }
        }

        public int MaxChars
        {
            get { return (int)GetValue(MaxCharsProperty); }
            set { SetValue(MaxCharsProperty, value); }
        }

        public bool PreserveMaxChars
        {
            get { return (bool)GetValue(PreserveMaxCharsProperty); }
            set { SetValue(PreserveMaxCharsProperty, value); }
        }

        public ControlTemplate ControlCustomTemplate
        {
            get { return (ControlTemplate)GetValue(ControlCustomTemplateProperty); }
            set { SetValue(ControlCustomTemplateProperty, value); }
        }

        public string LanguageSelection
        {
            get { return (string)GetValue(LanguageSelectionProperty); }
            set { SetValue(LanguageSelectionProperty, value); }
        }

        public int MinDigitsToRight
        {
            get { return (int)GetValue(MinDigitsToRightProperty); }
            set { SetValue(MinDigitsToRightProperty, value); }
        }

        public int MaxDigitsToRight
        {
            get { return (int)GetValue(MaxDigitsToRightProperty); }
            set { SetValue(MaxDigitsToRightProperty, value); }
        }

        /// <summary>
        /// In numeric mode the whole composition is rejected, and the base is never called, if any
        /// character falls outside the allowed set. The allowed set is char.IsDigit characters plus
        /// '.', ',' and '-', plus 'e', 'E' and '+' when AllowSN is set. Only characters are
        /// checked, not their order: with AllowSN false, "3e5" is blocked by its 'e', but "1-2.3"
        /// passes.
        /// </summary>
        protected override void OnPreviewTextInput(TextCompositionEventArgs e)
        {
            if (IsNumeric)
            {
                foreach (char c in e.Text)
                {
                    if (!(char.IsDigit(c) || c == '.' || c == ',' || c == '-' || (AllowSN && (c == 'e' || c == 'E' || c == '+'))))
                    {
                        e.Handled = true;
                        return;
                    }
                }
            }
            base.OnPreviewTextInput(e);
        }

        /// <summary>
        /// Instance bindings for Copy and Cut; their handlers always set Handled, so these commands
        /// are handled here and not by TextBox's built-in handling.
        /// </summary>
        public CustomTextBox()
        {
            CommandBindings.Add(new CommandBinding(ApplicationCommands.Copy, CopyCommand));
            CommandBindings.Add(new CommandBinding(ApplicationCommands.Cut, CutCommand));
        }

        /// <summary>
        /// Registers the property before overriding the style key so the default style can refer to
        /// it.
        /// </summary>
        static CustomTextBox()
        {
            UpdateBindingOnEnterKeyPressProperty = DependencyProperty.Register("UpdateBindingOnEnterKeyPress", typeof(bool), typeof(CustomTextBox), new PropertyMetadata(false));
            FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(typeof(CustomTextBox), new FrameworkPropertyMetadata(typeof(CustomTextBox)));
        }

        /// <summary>
        /// Every keyboard focus selects the whole text.
        /// </summary>
        protected override void OnGotKeyboardFocus(KeyboardFocusChangedEventArgs e)
        {
            base.OnGotKeyboardFocus(e);
            SelectAll();
        }

        /// <summary>
        /// The base runs first. On Enter with the flag set, the single Binding on Text is updated
        /// if there is one; otherwise a MultiBinding is tried. With neither, nothing happens.
        /// </summary>
        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (e.Key == Key.Return && UpdateBindingOnEnterKeyPress)
            {
                var expr = GetBindingExpression(TextProperty);
                if (expr is not null)
                {
                    expr.UpdateSource();
                }
                else
                {
                    MultiBindingExpression expr2 = BindingOperations.GetMultiBindingExpression(this, TextProperty);
                    if (expr2 is not null)
                        expr2.UpdateSource();
                }
            }
        }

        /// <summary>
        /// Runs after every mouse-up, so each click selects all of the text.
        /// </summary>
        protected override void OnMouseUp(MouseButtonEventArgs e)
        {
            base.OnMouseUp(e);

            SelectAll();
        }

        /// <summary>
        /// A non-null Tag is copied, via Conversions.ToString, even when nothing is selected.
        /// Otherwise the selection is copied only if it is not empty or whitespace-only.
        /// </summary>
        protected void CopyCommand(object sender, ExecutedRoutedEventArgs e)
        {
            if (Tag is not null)
                Clipboard.SetText(Conversions.ToString(Tag));
            else if (!string.IsNullOrWhiteSpace(SelectedText))
                Clipboard.SetText(SelectedText);

            e.Handled = true;
        }

        /// <summary>
        /// With a Tag set, the Tag text goes to the clipboard and the whole Text is cleared, not
        /// just the selection.
        /// </summary>
        protected void CutCommand(object sender, ExecutedRoutedEventArgs e)
        {
            if (Tag is not null)
            {
                Clipboard.SetText(Conversions.ToString(Tag));
                Text = string.Empty;
            }
            else if (!string.IsNullOrWhiteSpace(SelectedText))
            {
                Clipboard.SetText(SelectedText);
            }

            e.Handled = true;
        }
    }

}
