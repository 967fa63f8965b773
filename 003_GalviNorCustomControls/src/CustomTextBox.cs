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
        /// When true, pressing Enter pushes Text to its binding source without waiting for focus
        /// loss.
        /// </summary>
        public static DependencyProperty UpdateBindingOnEnterKeyPressProperty;

        public bool UpdateBindingOnEnterKeyPress
        {
            get { return Conversions.ToBoolean(GetValue(UpdateBindingOnEnterKeyPressProperty)); }
            set { SetValue(UpdateBindingOnEnterKeyPressProperty, value); }
        }

        public CustomTextBox()
        {
            // Copy and Cut are replaced so a Tag value, when present, goes to the clipboard
            // instead of the selection.
            CommandBindings.Add(new CommandBinding(ApplicationCommands.Copy, CopyCommand));
            CommandBindings.Add(new CommandBinding(ApplicationCommands.Cut, CutCommand));
        }

        static CustomTextBox()
        {
            UpdateBindingOnEnterKeyPressProperty = DependencyProperty.Register("UpdateBindingOnEnterKeyPress", typeof(bool), typeof(CustomTextBox), new PropertyMetadata(false));
            FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(typeof(CustomTextBox), new FrameworkPropertyMetadata(typeof(CustomTextBox)));
        }

        protected override void OnGotKeyboardFocus(KeyboardFocusChangedEventArgs e)
        {
            base.OnGotKeyboardFocus(e);
            SelectAll();
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            // Runs after the base handler; a single binding is tried first, then a MultiBinding;
            // with neither, Enter does nothing extra.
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
        /// Selecting on mouse up as well keeps a click from collapsing the selection made on focus.
        /// </summary>
        protected override void OnMouseUp(MouseButtonEventArgs e)
        {
            base.OnMouseUp(e);

            SelectAll();
        }

        protected void CopyCommand(object sender, ExecutedRoutedEventArgs e)
        {
            // Tag wins over the selection; whitespace-only selections are not copied and leave the
            // clipboard unchanged.
            if (Tag is not null)
                Clipboard.SetText(Conversions.ToString(Tag));
            else if (!string.IsNullOrWhiteSpace(SelectedText))
                Clipboard.SetText(SelectedText);

            e.Handled = true;
        }

        protected void CutCommand(object sender, ExecutedRoutedEventArgs e)
        {
            if (Tag is not null)
            {
                Clipboard.SetText(Conversions.ToString(Tag));
                // With a Tag, cutting clears the whole text; without one, the selection is copied
                // but the text stays.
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
