using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace GalviNor.CustomControls
{
    /// <summary>
    /// Editor frame whose body is FooterContent; DeleteStreamCommand is the command the hosted
    /// editor binds to delete its stream.
    /// </summary>
    public class MetroTab : Control
    {
        public static readonly RoutedUICommand DeleteStreamCommand = new RoutedUICommand("Delete stream", "DeleteStream", typeof(MetroTab));

        public static readonly DependencyProperty FooterContentProperty = DependencyProperty.Register("FooterContent", typeof(object), typeof(MetroTab), new PropertyMetadata(null));

        public object FooterContent
        {
            get { return GetValue(FooterContentProperty); }
            set { SetValue(FooterContentProperty, value); }
        }

        static MetroTab()
        {
            FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(typeof(MetroTab), new FrameworkPropertyMetadata(typeof(MetroTab)));
        }
    }
}
