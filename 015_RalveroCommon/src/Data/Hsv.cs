/*
 * Holds a color as hue in degrees plus saturation and value in 0–1, converts it to and from
 * System.Drawing.Color, and blends two colors. Only the component constructor normalizes its
 * input; Blend and the property setters store values as given.
 */
using System;
using System.Collections.Generic;
using System.Drawing;

namespace Ralvero.Common.Data
{
    public struct Hsv
    {
        public float Hue { get; set; }
        public float Saturation { get; set; }
        public float Value { get; set; }

        public float H { get => Hue; set => Hue = value; }
        public float S { get => Saturation; set => Saturation = value; }
        public float V { get => Value; set => Value = value; }

        public Hsv(float h, float s, float v)
            : this()
        {
            // Wraps hue into 0–360: 370 gives 10, and -30 gives -30 % 360 = -30, then +360 = 330.
            Hue = h % 360;
            if (h < 0)
            {
                Hue += 360;
            }
            // ToBetween turns NaN into the lower bound, since float.CompareTo orders NaN below
            // every number.
            Saturation = s.ToBetween(0, 1);
            Value = v.ToBetween(0, 1);
        }

        public Hsv(Color color)
        {
            const float crossover = byte.MaxValue;

            var r = color.R / crossover;
            var g = color.G / crossover;
            var b = color.B / crossover;

            // ToOver keeps the larger and ToUnder the smaller value, so these are the largest and
            // smallest channel; for (255, 128, 0) they are 1 and 0, giving Saturation 1 and Value
            // 1.
            float max = r.ToOver(g).ToOver(b);
            float min = r.ToUnder(g).ToUnder(b);

            Hue = color.GetHue();

            Saturation = max.Nearly0() ? 0 : (max - min) / max;
            Value = max;
        }

        public Color ToColor()
        {
            if (Hue < 0)
            {
                throw new ArithmeticException();
            }

            if (Saturation.Nearly0())
            {
                return Color.FromArgb( (255*Value).ToInt(), (255*Value).ToInt(), (255*Value).ToInt());
            }

            // c is the 60-degree sector and x the fraction within it; c %= 6 puts hue 360 in
            // sector 0. For Hue 90, S 1, V 1: c 1, x 0.5, v1 0, v2 0.5, v3 0.5, so case 1 yields
            // red 0.5*255, green 255, blue 0.
            var c = Math.Floor(Hue / 60).ToInt();
            var x = Hue / 60 - c;
            c %= 6;

            var v1 = Value * (1 - Saturation);
            var v2 = Value * (1 - (x * Saturation));
            var v3 = Value * (1 - ((1 - x) * Saturation));
            switch (c)
            {
                case 0:
                    return Color.FromArgb((Value * 255).ToInt(), (v3 * 255).ToInt(), (v1 * 255).ToInt());
                case 1:
                    return Color.FromArgb((v2 * 255).ToInt(), (Value * 255).ToInt(), (v1 * 255).ToInt());
                case 2:
                    return Color.FromArgb((v1 * 255).ToInt(), (Value * 255).ToInt(), (v3 * 255).ToInt());
                case 3:
                    return Color.FromArgb((v1 * 255).ToInt(), (v2 * 255).ToInt(), (Value * 255).ToInt());
                case 4:
                    return Color.FromArgb((v3 * 255).ToInt(), (v1 * 255).ToInt(), (Value * 255).ToInt());
                case 5:
                    return Color.FromArgb((Value * 255).ToInt(), (v1 * 255).ToInt(), (v2 * 255).ToInt());
            }

            return Color.Black;
        }

        public Hsv Blend(Hsv blendHsv, double ratio)
        {
            // ratio must lie in 0–1 inclusive, otherwise FormatException is thrown.
            if (!ratio.IsBetween(0, 1))
            {
                throw new FormatException();
            }
            Hsv item = default(Hsv);
            // The hue of a color whose saturation is nearly zero is not used, so the other color's
            // hue is taken; otherwise hue is interpolated on raw degrees, so 350 and 10 at ratio
            // 0.5 give 180.
            if (Saturation.Nearly0())
            {
                item.Hue = blendHsv.Hue;
            }
            else if (blendHsv.Saturation.Nearly0())
            {
                item.Hue = Hue;
            }
            else
            {
                item.Hue = Hue + (blendHsv.Hue - Hue) * ratio.ToFloat();
            }
            item.Saturation = Saturation + (blendHsv.Saturation - Saturation) * ratio.ToFloat();
            item.Value = Value + (blendHsv.Value - Value) * ratio.ToFloat();
            return item;
        }
        public IList<Hsv> GetGradation(Hsv blendHsv, int count)
        {
            var items = new List<Hsv>();
            for (int i = 0; i < count; i++)
            {
                // Ratios run evenly from 0 to 1: count 3 gives 0, 0.5 and 1; count 1 gives this
                // color alone; count 0 or less gives an empty list.
                items.Add(Blend(blendHsv, count == 1 ? 0 : i.ToDbl() / (count - 1).ToDbl()));
            }
            return items;
        }

        public void Deconstruct(out float h, out float s, out float v)
        {
            h = Hue;
            s = Saturation;
            v = Value;
        }

        public Hsv InvertH()
        {
            // Works on a copy of the struct, leaving this unchanged; 270 becomes 90.
            var hsv = this;
            hsv.Hue += 180;
            if (hsv.Hue >= 360)
            {
                hsv.Hue -= 360;
            }
            return hsv;
        }
    }
}
