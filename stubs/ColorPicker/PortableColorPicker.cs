// Stand-in for ColorPicker.PortableColorPicker: a colour swatch above the sliders that edit its
// Color. ColorChanged bubbles from the sliders when the user moves one, and from the picker itself
// when Color is changed by code.
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Shapes;
using ColorPicker.Models;

namespace ColorPicker
{
    public class PortableColorPicker : ContentControl
    {
        public static readonly RoutedEvent ColorChangedEvent = EventManager.RegisterRoutedEvent(
            "ColorChanged", RoutingStrategy.Bubble, typeof(RoutedEventHandler), typeof(PortableColorPicker));

        private readonly Rectangle swatch = new Rectangle { Height = 16, Stroke = Brushes.Black };

        public PortableColorPicker()
        {
            Color = new NotifyableColor();
            var sliders = new ColorSliders(Color);
            var panel = new StackPanel();
            panel.Children.Add(swatch);
            panel.Children.Add(sliders);
            Content = panel;
            UpdateSwatch();
            Color.PropertyChanged += (s, e) =>
            {
                UpdateSwatch();
                if (!sliders.IsEditing) RaiseEvent(new RoutedEventArgs(ColorChangedEvent, this));
            };
        }

        public NotifyableColor Color { get; }

        public event RoutedEventHandler ColorChanged
        {
            add => AddHandler(ColorChangedEvent, value);
            remove => RemoveHandler(ColorChangedEvent, value);
        }

        private void UpdateSwatch()
        {
            swatch.Fill = new SolidColorBrush(System.Windows.Media.Color.FromArgb(
                ToByte(Color.A), ToByte(Color.RGB_R), ToByte(Color.RGB_G), ToByte(Color.RGB_B)));
        }

        private static byte ToByte(double value) => (byte)Math.Round(Math.Max(0, Math.Min(255, value)));
    }
}
