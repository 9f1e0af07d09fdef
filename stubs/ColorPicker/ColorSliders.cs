// Stand-in for ColorPicker.ColorSliders: four sliders (red, green, blue, alpha, 0 to 255) bound to
// a NotifyableColor. A move of a slider by the user writes the colour and raises
// PortableColorPicker.ColorChanged from here.
using System.Windows;
using System.Windows.Controls;
using ColorPicker.Models;

namespace ColorPicker
{
    public class ColorSliders : StackPanel
    {
        private readonly NotifyableColor color;
        private readonly Slider red, green, blue, alpha;
        private bool syncing;

        public ColorSliders(NotifyableColor color)
        {
            this.color = color;
            red = AddSlider(v => color.RGB_R = v);
            green = AddSlider(v => color.RGB_G = v);
            blue = AddSlider(v => color.RGB_B = v);
            alpha = AddSlider(v => color.A = v);
            Sync();
            color.PropertyChanged += (s, e) => { if (!IsEditing) Sync(); };
        }

        /// <summary>True while a slider moved by the user is writing the colour.</summary>
        public bool IsEditing { get; private set; }

        private Slider AddSlider(System.Action<double> write)
        {
            var slider = new Slider { Minimum = 0, Maximum = 255 };
            slider.ValueChanged += (s, e) =>
            {
                if (syncing) return;
                IsEditing = true;
                try { write(e.NewValue); }
                finally { IsEditing = false; }
                RaiseEvent(new RoutedEventArgs(PortableColorPicker.ColorChangedEvent, this));
            };
            Children.Add(slider);
            return slider;
        }

        // Shows the colour's current values without raising ColorChanged.
        private void Sync()
        {
            syncing = true;
            red.Value = color.RGB_R;
            green.Value = color.RGB_G;
            blue.Value = color.RGB_B;
            alpha.Value = color.A;
            syncing = false;
        }
    }
}
