/*
 * Paints a text cell in the usual way and then draws a colour strip 9 pixels wide at its right
 * edge from the Varaus held in the cell value. A non-break value splits the strip into one stacked
 * band per colour in LisaVarit. A break value gets a single band in a darkened break colour, and
 * only when it has a Teksti2. Settings flags switch both on. When a grid reference is present, the
 * strip is shortened if the row divider is taller than 1 pixel.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using System.Drawing;

namespace asiakashallinta
{
    public class DataGridViewBrivavikCell : DataGridViewTextBoxCell
    {
        /// <summary>
        /// Stays null when the parameterless constructor is used, and the divider adjustment is
        /// then skipped.
        /// </summary>
        private DataGridView varaukset = null;

        /// <summary>
        /// Sarakkeen mallisolu: DataGridView kopioi sen oletuskonstruktorilla.
        /// </summary>
        public DataGridViewBrivavikCell()
        {
        }

        public DataGridViewBrivavikCell(DataGridView dgw)
        {
            varaukset = dgw;
        }


        //OLETUS ISÄLUOKASSA: cell.Value:n on oltava typeä 'Varaus'  
        protected override void Paint(Graphics graphics, Rectangle clipBounds, Rectangle cellBounds, int rowIndex, DataGridViewElementStates cellState, object value, object formattedValue,
                  string errorText, DataGridViewCellStyle cellStyle,
                  DataGridViewAdvancedBorderStyle advancedBorderStyle,
                  DataGridViewPaintParts paintParts)
        {
            //gdi:lla piirtoa
            base.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts);

            if (Settings.Nayta_solujen_lisavarit && value!=null && value != DBNull.Value)
            {
                // If the value is not a Varaus, this cast throws InvalidCastException.
                Varaus varaus = (Varaus)value;
                if (varaus.Tauko == 0)
                {
                    if (varaus.LisaVarit.Count > 0)
                    {
                        // Integer division means the remainder falls to the last band.
                        int pienHeight = cellBounds.Height / varaus.LisaVarit.Count;
                        // With a height of 25 and 3 colours, pienHeight is 8 and this band is 25 -
                        // 16 - 1 = 8, which stops one pixel short of the bottom of the cell.
                        int ekaHeight = cellBounds.Height - pienHeight * (varaus.LisaVarit.Count - 1) -1;
                        if (varaukset != null && varaukset.Rows[rowIndex].DividerHeight>1)
                        {
                            // Takes 2 more pixels off when the row divider is taller than 1 pixel.
                            ekaHeight = ekaHeight - 2;
                        }
                        for (int i = 0; i < varaus.LisaVarit.Count; i++)
                        {
                            if (i == varaus.LisaVarit.Count - 1)
                            {
                                // The last band starts at i * pienHeight and uses the height that
                                // includes the remainder.
                                graphics.FillRectangle(new SolidBrush(varaus.LisaVarit[i]), cellBounds.X + cellBounds.Width - 10, cellBounds.Y + i * pienHeight, 9, ekaHeight);
                               
                            }
                            else
                            {
                                graphics.FillRectangle(new SolidBrush(varaus.LisaVarit[i]), cellBounds.X + cellBounds.Width - 10, cellBounds.Y + i * pienHeight, 9, pienHeight);
                            }

                        }
                    }
                }
                else
                {
                    if (Settings.Nayta_taukojen_lisatiedot && varaus.Teksti2!=null && varaus.Teksti2.Length>0)
                    {
                        // A single band covering the full cell height minus 1.
                        int ekaHeight = cellBounds.Height-1;
                        if (varaukset != null && varaukset.Rows[rowIndex].DividerHeight > 1)
                        {
                            ekaHeight = ekaHeight - 2;
                        }
                        graphics.FillRectangle(new SolidBrush(annaTauonVari(varaus.Tauko)), cellBounds.X + cellBounds.Width - 10, cellBounds.Y, 9, ekaHeight);
                        
                    }
                }

            }
        }

        /// <summary>
        /// Tauko values 1 to 4 map to Settings colours and any other value falls back to White.
        /// Each channel is then reduced by 30 with a floor of 0, so (200, 20, 100) becomes (170, 0,
        /// 70).
        /// </summary>
        private Color annaTauonVari(int tauko)
        {
            Color r = Color.White;
            switch (tauko)
            {
                case 1:
                    r = Settings.BackColorLunchBreak;
                    break;
                case 2:
                    r = Settings.BackColorBreak;
                    break;
                case 3:
                    r = Settings.BackColorEditable1;
                    break;
                case 4:
                    r = Settings.BackColorEditable2;
                    break;
                    
            }
            Color r2 = Color.FromArgb(Math.Max(0, r.R - 30), Math.Max(0, r.G - 30), Math.Max(0, r.B - 30));
            return r2;
        }
    }
}
