using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Windows.Forms;
using System.Drawing.Text;
namespace Ralvetro
{
	public partial class ImageForm : System.Windows.Forms.UserControl
	{
        #region Context menu event handlers

        /// <summary>
        /// One of the mouse buttons was pressed.
        /// 
        ///
        /// Process the mouse event to see what it means.
        /// For example, with the color picker, see what color was selected and update the palette color.
        /// With drawing commands, respond to the mouse pressed event by beginning movement.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ImageForm_MouseDown(System.Object sender, System.Windows.Forms.MouseEventArgs e)
        {
            // Every stored previous point, oldX through oldX5, starts at the press point, so none
            // still holds a position from an earlier stroke.
            oldX5 = e.X;
            oldY5 = e.Y;
            oldX4 = e.X;
            oldY4 = e.Y;
            oldX3 = e.X;
            oldY3 = e.Y;
            oldX2 = e.X;
            oldY2 = e.Y;
            

            oldX = e.X;
            oldY = e.Y;

            // one of the buttons was pressed
            if ( e.Button == System.Windows.Forms.MouseButtons.Left)
            {
                // Left button down - handle all drawing operations and color picking

                // we're now monitoring mouse movements

                this.mouseDown = true;
                // These press points are kept in control coordinates, not the scrolled and zoomed
                // bitmap coordinates used for drawing.
                this.XDown = e.X;
                this.YDown = e.Y;
                this.mouseMoving = false;
                this.iLastClickX = e.X;
                this.iLastClickY = e.Y;


                // Mode and tip names are compared as exact, case-sensitive strings. A name that
                // matches no case draws nothing.
                if (sDrawMode == "Pencil")
                {
                string pencilType = sDrawModePen;
switch(pencilType)
{
	case "ScriptLiner":
		break;
	case "Highliner":
		break;
	case "Round":
		break;
	case "WhiteMop":
		break;
	case "BlackMop":
		break;
	case "FlatBrush":
		break;
	case "Filbert":
		break;
	case "SquareWash":
		break;
	case "Skywash":
		break;
	case "OvalWash":
		break;
	case "Pencil Black":
        
		break;
	case "Pencil Colored":
		
		break;
        case "Clay":
		
		break;
}
                 }

                if (sDrawMode == "Pen")
                {
                    Graphics g = Graphics.FromImage(m_Bitmap);
                    SetAntiAliasingMode(g, iAntiAliasing);
                    //paint preview of pen point and draw brush
                    

                    switch(sDrawModePen)
                    {
                        // Dip stamps a square tip, while Technical and Rollerball stamp a round
                        // tip of the same size. Any other tip name leaves the bitmap unchanged but
                        // still repaints.
                        case ( "Pen Dip"):
                            // Control to bitmap mapping: AutoScrollPosition is zero or negative,
                            // so subtracting it adds the scrolled distance, and dividing by Zoom
                            // undoes magnification. For example, e.X 100, scroll -50 and Zoom 2
                            // give (100 + 50) / 2 = 75. Subtracting half of iRadiusSize centres
                            // the tip on the pointer.
                            g.FillRectangle(new System.Drawing.SolidBrush(this.PaletteColor) , (float)((e.X - this.AutoScrollPosition.X)/this.Zoom)-iRadiusSize/2, (float)((e.Y - this.AutoScrollPosition.Y)/this.Zoom)-iRadiusSize/2 ,iRadiusSize,iRadiusSize);
                            break;
                        case ("Pen Technical"):
                            g.FillEllipse(new System.Drawing.SolidBrush(this.PaletteColor) , (float)((e.X - this.AutoScrollPosition.X)/this.Zoom)-iRadiusSize/2, (float)((e.Y - this.AutoScrollPosition.Y)/this.Zoom)-iRadiusSize/2 ,iRadiusSize,iRadiusSize);
                            break;
                        case ("Pen Rollerball"):
                            g.FillEllipse(new System.Drawing.SolidBrush(this.PaletteColor) , (float)((e.X - this.AutoScrollPosition.X)/this.Zoom)-iRadiusSize/2, (float)((e.Y - this.AutoScrollPosition.Y)/this.Zoom)-iRadiusSize/2 ,iRadiusSize,iRadiusSize);
                            break;

                    }
                    
                    g.Dispose();

                    
                    // The stamp only changes m_Bitmap, so the control shows it after this repaint.
                    this.Invalidate();
                }

                // used when drawing with the brush to hook up the brush tool in the rendering window
                if(this.sDrawModeRayCast == "Brush Filbert Tongue" || this.sDrawModeRayCast == "Brush Filbert Curved")
                {
                    // use the g graphics object for the image container
                    Graphics g = Graphics.FromImage(m_Bitmap);
                    SetAntiAliasingMode(g, iAntiAliasing);
                    
                    // These points are mapped the same way as the stamp position, and p1 lies one
                    // control pixel diagonally from p0.
                    PointF p0 = new PointF((float)((e.X - this.AutoScrollPosition.X)/this.Zoom),(float)((e.Y - this.AutoScrollPosition.Y)/this.Zoom));
                    PointF p1 = new PointF((float)((e.X + 1 - this.AutoScrollPosition.X)/this.Zoom),(float)((e.Y + 1 - this.AutoScrollPosition.Y)/this.Zoom));
    
                    // create the pen
                    Pen p = new Pen(this.PaletteColor, (float)this.GetDiameter());

                    Invalidate();

                    p.Dispose();
                    g.Dispose();
                    return;
                }
            } // end left mouse button down
            else
            {
                if (e.Button == System.Windows.Forms.MouseButtons.Right)
                {
                    // the color picker tool

                    // if the rectangle is visible the first time the right button is pressed the rectangle is removed
                    if(haveRect == true)
                    {
                        // haveRect is cleared before Invalidate so that the repaint draws the
                        // image without the rectangle.
                        haveRect = false;
                        Invalidate();   // make the image show its undisturbed state
                    }
                    // The mapped point is truncated to whole pixels and must lie inside m_Bitmap,
                    // because GetPixel throws for points outside it.
                    int px = (int)((e.X - this.AutoScrollPosition.X)/this.Zoom);
                    int py = (int)((e.Y - this.AutoScrollPosition.Y)/this.Zoom);
                    if (px >= 0 && py >= 0 && px < this.m_Bitmap.Width && py < this.m_Bitmap.Height)
                        SetColor(this.m_Bitmap.GetPixel(px, py));
                    return;
                }
                else
                {
                    if (e.Button == System.Windows.Forms.MouseButtons.Middle)
                    {
                        int px = (int)((e.X - this.AutoScrollPosition.X)/this.Zoom);
                        int py = (int)((e.Y - this.AutoScrollPosition.Y)/this.Zoom);
                        if (px >= 0 && py >= 0 && px < this.m_Bitmap.Width && py < this.m_Bitmap.Height)
                            SetBackgroundColor(this.m_Bitmap.GetPixel(px, py));
                        return;
                    }
                }
            }
        }

		/// <summary>
		/// The bytes are stored without checks. Only gMode 1 and gDownFill 1 or 2 lead to drawing
		/// in ImageForm_MouseDownOld.
		/// </summary>
		public void SetDrawStyle(byte bMode, byte bPoint, byte bLinePath, byte bBrush, byte bLineFill, byte bLine, byte bJoin, byte bVerts, byte bFillShape, byte bDrawImage, byte bDownFill)
		{
			gMode = bMode;
			gPoint = bPoint;
			gLinePath = bLinePath;
			gBrush = bBrush;
			gLineFill = bLineFill;
			gLine = bLine;
			gJoin = bJoin;
			gVerts = bVerts;
			gFillShape = bFillShape;
			gDrawImage = bDrawImage;
			gDownFill = bDownFill;
		}

		/// <summary>
		/// In this handler a right press only clears the rectangle and does not pick a colour.
		/// </summary>
		private void ImageForm_MouseDownOld(System.Object sender, System.Windows.Forms.MouseEventArgs e)
		{
			// one of the buttons was pressed
			if ( e.Button == System.Windows.Forms.MouseButtons.Left)
			{
				// Left button down - handle all drawing operations and color picking

				// we're now monitoring mouse movements

				this.mouseDown = true;
				this.XDown = e.X;
				this.YDown = e.Y;
				this.mouseMoving = false;
				this.iLastClickX = e.X;
				this.iLastClickY = e.Y;


				// Any gMode other than 1 ends the left press without drawing.
				if(gMode == 1)
				{
					Graphics g = Graphics.FromImage(m_Bitmap);
					switch (this.gDownFill)
					{
						case 1:
							g.FillEllipse(new System.Drawing.SolidBrush(this.PaletteColor) , (float)((e.X - this.AutoScrollPosition.X)/this.Zoom)-iRadiusSize/2, (float)((e.Y - this.AutoScrollPosition.Y)/this.Zoom)-iRadiusSize/2 ,iRadiusSize,iRadiusSize);
							break;
						case 2:
							
							PointF p0 = new PointF((float)((e.X - this.AutoScrollPosition.X)/this.Zoom),(float)((e.Y - this.AutoScrollPosition.Y)/this.Zoom));
							PointF p1 = new PointF((float)((e.X + 1 - this.AutoScrollPosition.X)/this.Zoom),(float)((e.Y + 1 - this.AutoScrollPosition.Y)/this.Zoom));
    
							// create the pen
							Pen p = new Pen(this.PaletteColor, (float)this.GetDiameter());
							break;
					}
					g.Dispose();
					this.Invalidate();
					return;
				}
			}
			else if (e.Button == System.Windows.Forms.MouseButtons.Right)
			{
				// the color picker tool

				// if the rectangle is visible the first time the right button is pressed the rectangle is removed
				if(haveRect == true)
				{
					haveRect = false;
					Invalidate();   // make the image show its undisturbed state
				}
			}
		}


        #endregion Context menu event handlers
    }
}
