// Stand-in for ColorPicker.Models.NotifyableColor: a colour as red, green, blue and alpha
// values from 0 to 255 that tells listeners when one of them changes.
using System.ComponentModel;

namespace ColorPicker.Models
{
    public class NotifyableColor : INotifyPropertyChanged
    {
        private double r, g, b, a = 255;

        public event PropertyChangedEventHandler PropertyChanged;

        public double RGB_R { get => r; set => Set(ref r, value, nameof(RGB_R)); }
        public double RGB_G { get => g; set => Set(ref g, value, nameof(RGB_G)); }
        public double RGB_B { get => b; set => Set(ref b, value, nameof(RGB_B)); }
        public double A { get => a; set => Set(ref a, value, nameof(A)); }

        private void Set(ref double field, double value, string name)
        {
            if (field == value) return;
            field = value;
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(name));
        }
    }
}
