/*
 * Blurs a bitmap by shrinking it to a third of its size, replacing each pixel of the small copy
 * with the mean of a square window around it, and optionally lightening or darkening that mean.
 * The result is then stretched back over the caller's bitmap. The path overload only loads the
 * file and passes it to the Bitmap overload, which does all the work. The input bitmap is drawn on
 * in place, and that same object is returned.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;


namespace ClassBitmapFilters
{    
public class ClassBlur
{

        /// <summary>
        /// These are flag values tested with bitwise AND, so Darker and Lighter can be combined.
        /// The box blur runs for every value, including NoFilter.
        /// </summary>
        public enum eImageFilters //Quick access combination of filters
        {
            NoFilter = 0,
            Darker=1,
            Lighter=2,
            GAUSSIAN=4, // the blur alone, with no colour change
        }

        /// <summary>
        /// The field order B, G, R matches the byte order of a Format24bppRgb pixel in memory.
        /// </summary>
        struct stPixel
        {
            public byte B;
            public byte G;
            public byte R;
        }

        public static Bitmap BlurImage(string _FilePath, int _BlurFactor, eImageFilters _Filter)
        {
            Bitmap img = (Bitmap)Bitmap.FromFile(_FilePath);
            return BlurImage(img, _BlurFactor, _Filter);
        }        

        public static Bitmap BlurImage(Bitmap _bmp, int _BlurFactor, eImageFilters _Filter)
        {
            int jmp = 3;
            // The working copy is a third of each dimension, so 900x600 becomes 300x200. Each
            // window therefore covers three times the source distance, and stretching back later
            // softens the image further.
            Bitmap img = new Bitmap(_bmp.Width / jmp, _bmp.Height / jmp, System.Drawing.Imaging.PixelFormat.Format24bppRgb);

            //Sort of redraw the entire image, we're really downsizing the _bmp we receive first
            //an exercise in itself cause it can get ugly fast with this kind of image editing.
            Graphics g = Graphics.FromImage(img);
            int height = img.Height;
            int width = img.Width;
            g.DrawImage(_bmp, 0, 0, width, height);

            //Lock it up!            
            BitmapData d = img.LockBits(new Rectangle(0, 0, width, height), ImageLockMode.ReadWrite, img.PixelFormat);
            IntPtr Scan0 = d.Scan0;

            //Heavier on memory usage but thats the point of this I think.
            //Convert to an indexed array that actually represents all of the pixels evenly
            stPixel[,] _Pixels = new stPixel[d.Height, d.Stride];
            uint t;
            int bytesPerPixel = 3;            

            for (uint x = 0; x < height; x++)
            {
                for (uint y = 0; y < width; y++)
                {
                    // Offsets step by Stride per row because rows can be padded past width*3
                    // bytes. Here x is the row and y is the column.
                    t = (uint)((x * d.Stride) + (y * bytesPerPixel));
                    _Pixels[x, y].B = Marshal.ReadByte(Scan0, (int)t);
                    _Pixels[x, y].G = Marshal.ReadByte(Scan0, (int)t + 1);
                    _Pixels[x, y].R = Marshal.ReadByte(Scan0, (int)t + 2);
                }
            }

            float r; 
            float gr;
            float b;

            float DarkenFactor = 0.7f;  
            float BrightenFactor =.5f;            

            for (uint x = 0; x < height; x++)
            {
                for (uint y = 0; y < width; y++)
                {
                    uint R = 0;
                    uint G = 0;
                    uint B = 0;
                    uint Count = 0;

                    // The window reaches _BlurFactor pixels on each side and is clamped at the
                    // edges. With _BlurFactor 2 at row 0, column 0, it covers rows 0..2 and
                    // columns 0..2, which is nine pixels.
                    int StartX = (int)(x - _BlurFactor);
                    int EndX = (int)(x + _BlurFactor);
                    int StartY = (int)(y - _BlurFactor);
                    int EndY = (int)(y + _BlurFactor);

                    if (StartX < 0) { StartX = 0; }
                    if (EndX > img.Height - 1) { EndX = (int)height - 1; }
                    if (StartY < 0) { StartY = 0; }
                    if (EndY > img.Width - 1) { EndY = (int)width - 1; }

                    // Sums come from the _Pixels copy, not from Scan0, so pixels already written
                    // in this pass don't feed into later averages.
                    for (int iX = StartX; iX <= EndX; iX++)
                    {
                        for (int iY = StartY; iY <= EndY; iY++)
                        {
                            R = R + _Pixels[iX, iY].R;
                            G = G + _Pixels[iX, iY].G;
                            B = B + _Pixels[iX, iY].B;
                            Count++;
                        }
                    }

                    // Count is at least 1 when _BlurFactor is zero or more, since the window
                    // includes the pixel itself.
                    R = R / Count;
                    G = G / Count;
                    B = B / Count;

                    // This moves each channel halfway toward white. A value of 100 becomes 100/255
                    // + (1 - 100/255)*0.5, about 0.696, which times 255 and truncated gives 177.
                    if ((_Filter & eImageFilters.Lighter) != 0)
                    {                        
                        r = (float)R / 255.0f;
                        gr = (float)G / 255.0f;
                        b = (float)B / 255.0f;
                        r += (1.0f - r) * BrightenFactor;
                        gr += (1.0f - gr) * BrightenFactor;
                        b += (1.0f - b) * BrightenFactor;
                        R = (uint)(r * 255.0f);
                        G = (uint)(gr * 255.0f);
                        B = (uint)(b * 255.0f);
                    }

                    // When both flags are set, this runs after Lighter, so 177 would then become
                    // 123 (177*0.7 truncated).
                    if ((_Filter & eImageFilters.Darker) != 0)
                    {
                        R = (uint)((float)R * DarkenFactor);
                        G = (uint)((float)G * DarkenFactor);
                        B = (uint)((float)B * DarkenFactor);
                    }

                    // The write goes to the same offset the pixel was read from, overwriting the
                    // small image in place.
                    t = (uint)((x * d.Stride) + (y * bytesPerPixel));                    
                    byte[] buf = new byte[3] { (byte)(B), (byte)(G), (byte)(R) };
                    Marshal.Copy(buf, 0, Scan0 + (int)t, 3);                       

                }
            }

            
            //We're done!
            img.UnlockBits(d);

            // The blurred small image is stretched back to the original size over _bmp, so the
            // caller's bitmap is changed and returned.
            g = Graphics.FromImage(_bmp);

            //Draw the image over top of _bmp            
            g.DrawImage(img, 0, 0, _bmp.Width, _bmp.Height);

            return _bmp;
        }


}



}
