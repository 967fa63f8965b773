/*
 * Implements a dropdown on top of Selector. The template must supply a PART_ToggleButton Button
 * and a PART_Popup Popup. Clicking the button opens the popup; a selection writes the chosen
 * item's text into the button and closes the popup. The same update also runs on Loaded, to show a
 * selection made before the template parts were in place.
 */
#pragma warning disable
using System;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;

namespace GalviNor.CustomControls
{
    [CLSCompliant(true)]
   public class UnitCombobox : Selector
    {
        private Popup mobjPopup;
        private Button mobjButton;
        public UnitCombobox() : base()
        {
            Loaded += OnLoaded;
            SelectionChanged += OnSelectionChanged;
        }

        static UnitCombobox()
        {
            FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(typeof(UnitCombobox), new FrameworkPropertyMetadata(typeof(UnitCombobox)));
        }

        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();

            // A missing or mistyped part leaves its field null, and then selection changes do
            // nothing.
            mobjPopup = GetTemplateChild("PART_Popup") as Popup;
            mobjButton = GetTemplateChild("PART_ToggleButton") as Button;
            if (mobjButton is not null)
            {
                mobjButton.Click += OnToggleButtonClick;
            }
        }

        protected void OnLoaded(object sender, RoutedEventArgs e)
        {
            OnSelectionChanged(RuntimeHelpers.GetObjectValue(sender), null);
        }

        protected void OnSelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            // The non-short-circuit & and | evaluate every test. The update needs a selected item
            // and both template parts.
            if (SelectedItem is not null & !(mobjButton is null | mobjPopup is null))
            {
                // Display text by item type: a string is used as is, a Label uses
                // Content.ToString(), a TextBlock uses Text, and any other item uses ToString().
                if (SelectedItem is string)
                {
                    mobjButton.Content = RuntimeHelpers.GetObjectValue(SelectedItem);
                }
                else if (SelectedItem is System.Windows.Controls.Label)
                {
                    mobjButton.Content = ((Label)SelectedItem).Content.ToString();
                }
                else if (SelectedItem is TextBlock)
                {
                    mobjButton.Content = ((TextBlock)SelectedItem).Text;
                }
                else
                {
                    mobjButton.Content = SelectedItem.ToString();
                }

                // ...and close the popup
                mobjPopup.IsOpen = false;
            }
        }

        protected void OnToggleButtonClick(object sender, RoutedEventArgs e)
        {
            if (mobjPopup is not null)
            {
                mobjPopup.IsOpen = true;
            }
        }
    }

}
