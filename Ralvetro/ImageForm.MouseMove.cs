/*
 * Handles mouse movement over the image control. Each pointer position is turned into bitmap
 * coordinates, and the active tool's stroke is painted onto m_Bitmap, or a selection rectangle or
 * ray-cast brush is updated. Most tools build shapes from the current point plus a rolling history
 * of up to five earlier positions (oldX..oldX5, oldY..oldY5), kept in control coordinates. That
 * history is shifted only at the very end, so every drawing block sees the positions from before
 * this event. The tool blocks test sDrawMode, sDrawModePen and sDrawModeRayCast separately, so
 * more than one block can run for the same event. mouseDown gates most drawing, and mouseMoving is
 * raised once a tool has handled a move.
 */
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Drawing2D;

namespace Ralvetro
{
	public partial class ImageForm : System.Windows.Forms.UserControl
	{
		/// <summary>
		/// Every bitmap point is computed as (control position - AutoScrollPosition) / Zoom.
		/// AutoScrollPosition is negative once scrolled, so it adds the scroll offset back. For
		/// example, e.X = 100 with AutoScrollPosition.X = -50 and Zoom = 2 gives (100 + 50) / 2 =
		/// 75 on the bitmap.
		/// </summary>
		private void ImageLocationMove(object sender,System.Windows.Forms.MouseEventArgs e)
		{
			// Pen tools draw only while the button is held.
			if(  sDrawMode=="Pen" && mouseDown == true)
			{
				bDirty = true;

				// A fresh Graphics is created on the bitmap for each event and disposed at the end
				// of this block, so strokes go straight into m_Bitmap rather than onto the screen.
				Graphics DrawingSurface = Graphics.FromImage(m_Bitmap);		
				SetAntiAliasingMode(DrawingSurface,iAntiAliasing);
				// These six points are the current position and the five stored ones, all mapped
				// into bitmap space. The Pen cases below use at most the first four.
				PointF  PresentPoint = new PointF((float)((e.X - this.AutoScrollPosition.X)/Zoom),(float)((e.Y - this.AutoScrollPosition.Y)/Zoom));
				PointF  PreviousPoint = new PointF((float)((oldX - this.AutoScrollPosition.X)/Zoom),(float)((oldY - this.AutoScrollPosition.Y)/Zoom));
				PointF  PrevPreviousPoint = new PointF((float)((oldX2 - this.AutoScrollPosition.X)/Zoom),(float)((oldY2 - this.AutoScrollPosition.Y)/Zoom));
				PointF  PrevPrevPreviousPoint = new PointF((float)((oldX3 - this.AutoScrollPosition.X)/Zoom),(float)((oldY3 - this.AutoScrollPosition.Y)/Zoom));
				PointF  PrevPrevPrevPoint = new PointF((float)((oldX4 - this.AutoScrollPosition.X)/Zoom),(float)((oldY4 - this.AutoScrollPosition.Y)/Zoom));
				PointF  PrevPrevPrevPrevPoint = new PointF((float)((oldX5 - this.AutoScrollPosition.X)/Zoom),(float)((oldY5 - this.AutoScrollPosition.Y)/Zoom));
				Pen PenBrush = new Pen(PaletteColor,GetDiameter());				

				// Nothing is painted until all five earlier positions are positive. A history slot
				// holding a position at x = 0 or y = 0 therefore suppresses drawing just as an
				// empty slot would.
				if(oldX5 > 0 && oldY5 > 0 && oldX4 > 0 && oldY4 >0 && oldX3 > 0 && oldY3 > 0 && oldX2 > 0 && oldY2 >0 && oldX > 0 && oldY > 0)
				{
				
					GraphicsPath path   = new GraphicsPath();
					Pen DrawPenBrush = new Pen(PaletteColor,GetDiameter());	
      
					switch (sDrawModePen)
					{
						
						// Draws a straight segment from the previous position to the current one,
						// then caps the current end with a filled disc so successive segments join
						// smoothly.
						case "Pen Technical":
						{
							Pen DrawPen = new Pen(PaletteColor,GetDiameterFloat());	
							DrawPen.LineJoin = LineJoin.Round;
					
					        DrawingSurface.DrawLine(DrawPen, (float)((oldX - this.AutoScrollPosition.X)/Zoom), (float)((oldY - this.AutoScrollPosition.Y)/Zoom), (float)((e.X - this.AutoScrollPosition.X)/Zoom), (float)((e.Y - this.AutoScrollPosition.Y)/Zoom));
							SolidBrush TBrush = new SolidBrush(PaletteColor);
							// The disc is iRadiusSize across and offset by iRadiusSize / 2 using
							// integer division. With iRadiusSize = 7 the offset is 3, so the disc
							// sits half a pixel off the cursor.
							DrawingSurface.FillEllipse(TBrush,(float)((e.X - this.AutoScrollPosition.X)/Zoom) - (iRadiusSize/2),(float)((e.Y - this.AutoScrollPosition.Y)/Zoom) - (iRadiusSize/2),iRadiusSize,iRadiusSize);
							TBrush.Dispose();
							DrawPen.Dispose();
							break;
						}
						// Closes a four-corner polygon through the current point and the three
						// previous ones, fills it, then outlines it with a pen GetDiameter() wide.
						// The stroke thickness therefore comes from the outline width plus the
						// area swept by recent motion.
						case "Pen Dip":
						{
							path.AddLine(PresentPoint,PreviousPoint);
							path.AddLine(PreviousPoint,PrevPreviousPoint);
							path.AddLine(PrevPreviousPoint,PrevPrevPreviousPoint);
							path.CloseFigure();
							SolidBrush PPP = new SolidBrush(PaletteColor);
							DrawingSurface.FillPath(PPP,path);

							PPP.Dispose();							
							// A bevel join trims the outline's corners. Sharp turns between
							// samples then do not produce long mitre spikes.
							DrawPenBrush.LineJoin = LineJoin.Bevel;
							DrawingSurface.DrawPath(DrawPenBrush,path);		
							break;
						}
						// Rollerball and both Knife cases build exactly the same
						// filled-and-outlined quadrilateral as Dip.
						case "Pen Rollerball":
						{
							path.AddLine(PresentPoint,PreviousPoint);
							path.AddLine(PreviousPoint,PrevPreviousPoint);
							path.AddLine(PrevPreviousPoint,PrevPrevPreviousPoint);
							path.CloseFigure();
							SolidBrush PPP = new SolidBrush(PaletteColor);
							DrawingSurface.FillPath(PPP,path);

							PPP.Dispose();							
							DrawPenBrush.LineJoin = LineJoin.Bevel;
							DrawingSurface.DrawPath(DrawPenBrush,path);		
						
							break;
						}
						case "Knife1":
						{
 							path.AddLine(PresentPoint,PreviousPoint);
							path.AddLine(PreviousPoint,PrevPreviousPoint);
							path.AddLine(PrevPreviousPoint,PrevPrevPreviousPoint);
							path.CloseFigure();
							SolidBrush PPP = new SolidBrush(PaletteColor);
							DrawingSurface.FillPath(PPP,path);

							PPP.Dispose();							
							DrawPenBrush.LineJoin = LineJoin.Bevel;
							DrawingSurface.DrawPath(DrawPenBrush,path);		
						
							break;
						}
						case "Knife2":
						{

							path.AddLine(PresentPoint,PreviousPoint);
							path.AddLine(PreviousPoint,PrevPreviousPoint);
							path.AddLine(PrevPreviousPoint,PrevPrevPreviousPoint);
							path.CloseFigure();
							SolidBrush PPP = new SolidBrush(PaletteColor);
							DrawingSurface.FillPath(PPP,path);

							PPP.Dispose();							
							DrawPenBrush.LineJoin = LineJoin.Bevel;
							DrawingSurface.DrawPath(DrawPenBrush,path);		
						
							break;
						}
						
						
					}
						
					path.Dispose();
					DrawPenBrush.Dispose();
					
				}

				// mouseMoving is set even when the history was not yet full, and Invalidate asks
				// the control to repaint so the altered bitmap becomes visible.
				mouseMoving = true;
				this.Invalidate();				
				PenBrush.Dispose();
				DrawingSurface.Dispose();
			}

			// mouseDownX and mouseDownY follow the cursor in raw control coordinates, not bitmap
			// coordinates, for as long as the button is held.
			if(mouseDown == true)
			{
				mouseDownX = e.X;
				mouseDownY = e.Y;
			}

			if(  sDrawMode=="Pencil" && mouseDown == true)
			{				
				mouseDownX = e.X;
				mouseDownY = e.Y;
		
				// Only the most recent stored position is checked here. Cases that need deeper
				// history apply their own tests.
				if(oldX > 0 && oldY > 0)
				{
					
			
					Graphics Canvas = Graphics.FromImage(m_Bitmap);						
					// A zero or negative iRadiusSize disables every pencil case. The Graphics is
					// still disposed and the control invalidated below.
					if(iRadiusSize > 0)
					{					

						// DrawPen is created for every case. Several cases replace its Brush with
						// their own, and the shapes are filled with separate brushes.
						Pen DrawPen = new Pen(PaletteColor,GetDiameterFloat());	
						switch(sDrawModePen)
						{
							
			#region ScriptLiner
							case("ScriptLiner"):
							{
								// ScriptLiner paints only after a previous move has set
								// mouseMoving, and only when each consecutive pair among the
								// current and five stored positions differs in both X and Y. Any
								// horizontal or vertical step, or a repeated coordinate, skips
								// this event.
								if(mouseMoving  && e.X!=oldX && e.Y !=oldY && oldX != oldX2 && oldY !=oldY2 && oldX2 != oldX3 && oldY2 !=oldY3 && oldX3 != oldX4 && oldY3 !=oldY4 && oldX4 != oldX5 && oldY4 !=oldY5)
								{													
									SetAntiAliasingMode(Canvas,iAntiAliasing);
									
									SolidBrush PencilBrush = new SolidBrush(Color.FromArgb(100,PaletteColor));									
									DrawPen.Brush = PencilBrush;	
									PointF  PresentPoint = new PointF((float)((e.X - this.AutoScrollPosition.X)/Zoom),(float)((e.Y - this.AutoScrollPosition.Y)/Zoom));
									PointF  PreviousPoint = new PointF((float)((oldX - this.AutoScrollPosition.X)/Zoom),(float)((oldY - this.AutoScrollPosition.Y)/Zoom));
									PointF  PrevPreviousPoint = new PointF((float)((oldX2 - this.AutoScrollPosition.X)/Zoom),(float)((oldY2 - this.AutoScrollPosition.Y)/Zoom));
									PointF  PrevPrevPreviousPoint = new PointF((float)((oldX3 - this.AutoScrollPosition.X)/Zoom),(float)((oldY3 - this.AutoScrollPosition.Y)/Zoom));

									
									// The six lines connect the four points in every pairing: the
									// outline plus both diagonals. This gives the gradient brush a
									// crossed shape to shade from.
									GraphicsPath path = new GraphicsPath();									
									path.AddLine(PresentPoint,PreviousPoint);
									path.AddLine(PreviousPoint,PrevPreviousPoint);
									path.AddLine(PrevPreviousPoint,PrevPrevPreviousPoint);
									path.AddLine(PrevPrevPreviousPoint,PresentPoint);
									path.AddLine(PrevPrevPreviousPoint,PreviousPoint);
									path.AddLine(PrevPreviousPoint,PresentPoint);

									// The gradient brush takes its outline from the path points
									// added so far, and the figure is closed afterwards. The
									// shading runs from PaletteColor at the centre to white at the
									// edge.
									PathGradientBrush gradientBrush = new PathGradientBrush(path);		
									gradientBrush.CenterColor = PaletteColor;
                                    gradientBrush.SurroundColors=new Color[1] {Color.White};									
									path.CloseFigure();		
							

									Canvas.FillPath(gradientBrush,path);																		
									
									PencilBrush.Dispose();
									path.Dispose();
									gradientBrush.Dispose();
								}
							
								// Setting mouseMoving here means the first drag event after it was
								// cleared only primes the state, and drawing starts on the next
								// one.
								mouseMoving = true;
							
								break;
							}
			#endregion
			#region Highliner
							case("Highliner"):
							{
								if(mouseMoving)
								{

									// A low tension of 0.05 makes the closed curve through the
									// five points hug the straight lines between them.
									float Tension = 0.05F;
									PointF[] PolyHightLiner1 = {new PointF((float)((e.X - this.AutoScrollPosition.X)/Zoom),(float)((e.Y - this.AutoScrollPosition.Y)/Zoom)),new PointF((float)((oldX - this.AutoScrollPosition.X)/Zoom),(float)((oldY - this.AutoScrollPosition.Y)/Zoom)),new PointF((float)((oldX2 - this.AutoScrollPosition.X)/Zoom),(float)((oldY2 - this.AutoScrollPosition.Y)/Zoom)),new PointF((float)((oldX3 - this.AutoScrollPosition.X)/Zoom),(float)((oldY3 - this.AutoScrollPosition.Y)/Zoom)), new PointF((float)((oldX4 - this.AutoScrollPosition.X)/Zoom),(float)((oldY4 - this.AutoScrollPosition.Y)/Zoom))};
									SetAntiAliasingMode(Canvas,iAntiAliasing);
									SolidBrush HighLiner = new SolidBrush(Color.FromArgb(90,PaletteColor));							
									// The curve runs through the current and four stored
									// positions. It is filled at alpha 90 so overlapping strokes
									// darken, and Alternate fill leaves self-crossing regions
									// hollow.
									Canvas.FillClosedCurve(HighLiner,PolyHightLiner1, FillMode.Alternate,Tension);
									HighLiner.Dispose();

								}
							
								mouseMoving = true;
							
								break;
							}
			#endregion
			#region Round
							case("Round"):
							{
								if(mouseMoving)
								{
									
									
									// Round uses the same five points with a tension of -2 and
									// Winding fill, so every overlapping lobe of the curve is
									// filled solid rather than alternated.
									float Tension = -2;
									PointF[] PolyHightLiner1 = {new PointF((float)((e.X - this.AutoScrollPosition.X)/Zoom),(float)((e.Y - this.AutoScrollPosition.Y)/Zoom)),new PointF((float)((oldX - this.AutoScrollPosition.X)/Zoom),(float)((oldY - this.AutoScrollPosition.Y)/Zoom)),new PointF((float)((oldX2 - this.AutoScrollPosition.X)/Zoom),(float)((oldY2 - this.AutoScrollPosition.Y)/Zoom)),new PointF((float)((oldX3 - this.AutoScrollPosition.X)/Zoom),(float)((oldY3 - this.AutoScrollPosition.Y)/Zoom)), new PointF((float)((oldX4 - this.AutoScrollPosition.X)/Zoom),(float)((oldY4 - this.AutoScrollPosition.Y)/Zoom))};
									SetAntiAliasingMode(Canvas,iAntiAliasing);
									SolidBrush HighLiner = new SolidBrush(Color.FromArgb(90,PaletteColor));							
									Canvas.FillClosedCurve(HighLiner,PolyHightLiner1, FillMode.Winding,Tension);
									HighLiner.Dispose();

								}
							
								mouseMoving = true;
							
								break;
							}

			#endregion
			#region WhiteMop
							case("WhiteMop"):
							{	

								
								SolidBrush PencilBrush = new SolidBrush(Color.FromArgb(100,PaletteColor));									
								DrawPen.Brush = PencilBrush;				

								// R is half the brush diameter, rounded down by integer division.
								// GetDiameter() = 9 gives R = 4.
								int R = GetDiameter() / 2;

								
								// R is applied before dividing by Zoom, so the band's half-height
								// is measured in screen pixels. With R = 5 and Zoom = 2 the band
								// extends 2.5 bitmap pixels above and below the stroke.
								PointF  PresentPoint1 = new PointF((float)((e.X - this.AutoScrollPosition.X)/Zoom),(float)((e.Y - R - this.AutoScrollPosition.Y)/Zoom));
								PointF  PreviousPoint1 = new PointF((float)((oldX - this.AutoScrollPosition.X)/Zoom),(float)((oldY - R - this.AutoScrollPosition.Y)/Zoom));
								
								PointF  PresentPoint = new PointF((float)((e.X - this.AutoScrollPosition.X)/Zoom),(float)((e.Y - this.AutoScrollPosition.Y)/Zoom));
								PointF  PreviousPoint = new PointF((float)((oldX - this.AutoScrollPosition.X)/Zoom),(float)((oldY - this.AutoScrollPosition.Y)/Zoom));

								PointF  PresentPoint2 = new PointF((float)((e.X - 0.001 - this.AutoScrollPosition.X)/Zoom),(float)((e.Y + R - this.AutoScrollPosition.Y)/Zoom));
								PointF  PreviousPoint2 = new PointF((float)((oldX - 0.001 - this.AutoScrollPosition.X)/Zoom),(float)((oldY + R - this.AutoScrollPosition.Y)/Zoom));
								
								
								// The outline runs along the upper edge from the previous to the
								// current position, down through the centre to the lower edge,
								// back along the lower edge, then up to the previous centre point.
								// The result is a band swept between the two samples.
								GraphicsPath path = new GraphicsPath();
								path.AddLine(PreviousPoint1,PresentPoint1);
								path.AddLine(PresentPoint1,PresentPoint);
								path.AddLine(PresentPoint,PresentPoint2);
								path.AddLine(PresentPoint2,PreviousPoint2);
								path.AddLine(PreviousPoint2,PreviousPoint);


								PathGradientBrush gradientBrush = new PathGradientBrush(path);		
								gradientBrush.CenterColor = PaletteColor;
                                // The six surround colours pair in order with the six path points.
                                // The two centre-line points get PaletteColor and the four edge
                                // points get PaletteBackgroundColor, so the band fades outward
                                // from its middle.
                                gradientBrush.SurroundColors = new Color[6] {PaletteBackgroundColor,PaletteBackgroundColor,PaletteColor,PaletteBackgroundColor,PaletteBackgroundColor,PaletteColor};									
							
									path.CloseFigure();		

								

								Canvas.FillPath(gradientBrush,path);								
								
								DrawPen.Dispose();								
								path.Dispose();		
								gradientBrush.Dispose();
								PencilBrush.Dispose();

								
								break;
							}
			#endregion
			#region BlackMop
							// BlackMop is identical to WhiteMop, band geometry and colours
							// included.
							case("BlackMop"):
							{	

								
								SolidBrush PencilBrush = new SolidBrush(Color.FromArgb(100,PaletteColor));									
								DrawPen.Brush = PencilBrush;				

								int R = GetDiameter() / 2;

								
								PointF  PresentPoint1 = new PointF((float)((e.X - this.AutoScrollPosition.X)/Zoom),(float)((e.Y - R - this.AutoScrollPosition.Y)/Zoom));
								PointF  PreviousPoint1 = new PointF((float)((oldX - this.AutoScrollPosition.X)/Zoom),(float)((oldY - R - this.AutoScrollPosition.Y)/Zoom));
								
								PointF  PresentPoint = new PointF((float)((e.X - this.AutoScrollPosition.X)/Zoom),(float)((e.Y - this.AutoScrollPosition.Y)/Zoom));
								PointF  PreviousPoint = new PointF((float)((oldX - this.AutoScrollPosition.X)/Zoom),(float)((oldY - this.AutoScrollPosition.Y)/Zoom));

								PointF  PresentPoint2 = new PointF((float)((e.X - 0.001 - this.AutoScrollPosition.X)/Zoom),(float)((e.Y + R - this.AutoScrollPosition.Y)/Zoom));
								PointF  PreviousPoint2 = new PointF((float)((oldX - 0.001 - this.AutoScrollPosition.X)/Zoom),(float)((oldY + R - this.AutoScrollPosition.Y)/Zoom));
								
								
								GraphicsPath path = new GraphicsPath();
								path.AddLine(PreviousPoint1,PresentPoint1);
								path.AddLine(PresentPoint1,PresentPoint);
								path.AddLine(PresentPoint,PresentPoint2);
								path.AddLine(PresentPoint2,PreviousPoint2);
								path.AddLine(PreviousPoint2,PreviousPoint);


								PathGradientBrush gradientBrush = new PathGradientBrush(path);		
								gradientBrush.CenterColor = PaletteColor;
                                gradientBrush.SurroundColors = new Color[6] {PaletteBackgroundColor,PaletteBackgroundColor,PaletteColor,PaletteBackgroundColor,PaletteBackgroundColor,PaletteColor};									
							
									path.CloseFigure();		

								

								Canvas.FillPath(gradientBrush,path);								
								
								DrawPen.Dispose();								
								path.Dispose();		
								gradientBrush.Dispose();
								PencilBrush.Dispose();

								
								break;
							}
			#endregion
			#region FlatBrush
							case("FlatBrush"):
							{
								

								SetAntiAliasingMode(Canvas,iAntiAliasing);
								int X = (int)(((e.X  - (GetDiameter()/2)) - this.AutoScrollPosition.X)/Zoom);
								int Y = (int)(((e.Y  - (GetDiameter()/2)) - this.AutoScrollPosition.Y)/Zoom);
							
								

								GraphicsPath InnerPath = new GraphicsPath();
								// Despite its name, EllipseInner is a square iRadiusSize wide,
								// centred on the cursor in bitmap space. The X and Y computed
								// above are not used by this case.
								Rectangle EllipseInner = new Rectangle((int)(((e.X) - this.AutoScrollPosition.X)/Zoom) - (iRadiusSize/2),(int)(((e.Y) - this.AutoScrollPosition.Y)/Zoom) - (iRadiusSize/2),iRadiusSize,iRadiusSize);
								
								InnerPath.AddRectangle(EllipseInner);
								
								PathGradientBrush InnerBrush = new PathGradientBrush(InnerPath);
								
								InnerBrush.CenterColor = Color.FromArgb(90,PaletteColor);
								InnerBrush.SurroundColors = new Color[1] {Color.FromArgb(1,PaletteBackgroundColor)};
								// FocusScales of 0.4 keeps the alpha-90 centre colour across the
								// inner 40 percent of the square before it fades to a nearly
								// transparent background colour at the edges.
								InnerBrush.FocusScales = new PointF(0.4F,0.4F);
								
								Canvas.FillRectangle(InnerBrush,EllipseInner.X,EllipseInner.Y, EllipseInner.Width,EllipseInner.Height);
								
								InnerPath.Dispose();
								InnerBrush.Dispose();
							
								break;
							}			
			#endregion
			#region Filbert Brush
							case("Filbert"):
							{
							
								
								SetAntiAliasingMode(Canvas,iAntiAliasing);
								// The top-left corner subtracts half the diameter in screen pixels
								// before zooming, but the ellipse is drawn GetDiameter() wide in
								// bitmap pixels. With e.X = 100, no scroll, Zoom = 2 and diameter
								// 10, X = (100 - 5) / 2 = 47, so the ellipse spans 47 to 57 and is
								// centred at 52 while the cursor maps to 50.
								int X = (int)(((e.X  - (GetDiameter()/2)) - this.AutoScrollPosition.X)/Zoom);
								int Y = (int)(((e.Y  - (GetDiameter()/2)) - this.AutoScrollPosition.Y)/Zoom);
							
								

								GraphicsPath InnerPath = new GraphicsPath();

								InnerPath.AddEllipse(X,Y,GetDiameter(),GetDiameter());
								
								PathGradientBrush InnerBrush = new PathGradientBrush(InnerPath);
								
								// A nearly opaque centre (alpha 240) held over 70 percent of the
								// ellipse gives a dense dab that fades only at its rim.
								InnerBrush.CenterColor = Color.FromArgb(240,PaletteColor);
								InnerBrush.SurroundColors = new Color[1] {Color.FromArgb(10,PaletteBackgroundColor)};
								InnerBrush.FocusScales = new PointF(0.7F,0.7F);
								
								Canvas.FillEllipse(InnerBrush,X,Y,GetDiameter(),GetDiameter());
								
								InnerPath.Dispose();
								InnerBrush.Dispose();				
							
								break;
							}			
			#endregion
			#region Wash1
							case "SquareWash":
							{


								SolidBrush PencilBrush = new SolidBrush(Color.FromArgb(100,PaletteColor));								
								DrawPen.Brush = PencilBrush;	
								int Rr = GetDiameter() / 2;

								PointF  PresentPoint1 = new PointF((float)((e.X - this.AutoScrollPosition.X)/Zoom),(float)((e.Y - Rr - this.AutoScrollPosition.Y)/Zoom));
								PointF  PreviousPoint1 = new PointF((float)((oldX - this.AutoScrollPosition.X)/Zoom),(float)((oldY - Rr - this.AutoScrollPosition.Y)/Zoom));
								
								PointF  PresentPoint = new PointF((float)((e.X - this.AutoScrollPosition.X)/Zoom),(float)((e.Y - this.AutoScrollPosition.Y)/Zoom));
								PointF  PreviousPoint = new PointF((float)((oldX - this.AutoScrollPosition.X)/Zoom),(float)((oldY - this.AutoScrollPosition.Y)/Zoom));

								PointF  PresentPoint2 = new PointF((float)((e.X - 0.001 - this.AutoScrollPosition.X)/Zoom),(float)((e.Y + Rr - this.AutoScrollPosition.Y)/Zoom));
								PointF  PreviousPoint2 = new PointF((float)((oldX - 0.001 - this.AutoScrollPosition.X)/Zoom),(float)((oldY + Rr - this.AutoScrollPosition.Y)/Zoom));
							
								GraphicsPath path = new GraphicsPath();
								path.AddLine(PreviousPoint1,PresentPoint1);
								path.AddLine(PresentPoint1,PresentPoint);
								path.AddLine(PresentPoint,PresentPoint2);
								path.AddLine(PresentPoint2,PreviousPoint2);
								path.AddLine(PreviousPoint2,PreviousPoint);

								PathGradientBrush gradientBrush = new PathGradientBrush(path);		
								gradientBrush.CenterColor = PaletteColor;
								// SquareWash uses the same band as the mop cases, but its edge
								// colours have alpha 1, so the band fades to almost nothing
								// instead of to a solid background colour.
								gradientBrush.SurroundColors = new Color[6] {Color.FromArgb(1,PaletteBackgroundColor),Color.FromArgb(1,PaletteBackgroundColor),PaletteColor,Color.FromArgb(1,PaletteBackgroundColor),Color.FromArgb(1,PaletteBackgroundColor),PaletteColor};									
							
								path.CloseFigure();		

								Canvas.FillPath(gradientBrush,path);		
																		
								path.Dispose();
								DrawPen.Dispose();
								gradientBrush.Dispose();
								PencilBrush.Dispose();

								break;

							}
			#endregion
			#region Wash2
							case "Skywash":
							{

								SolidBrush PencilBrush = new SolidBrush(Color.FromArgb(100,PaletteColor));								
								DrawPen.Brush = PencilBrush;	
								int Rr = GetDiameter() / 2;

								PointF  PresentPoint1 = new PointF((float)((e.X - this.AutoScrollPosition.X)/Zoom),(float)((e.Y - Rr - this.AutoScrollPosition.Y)/Zoom));
								PointF  PreviousPoint1 = new PointF((float)((oldX - this.AutoScrollPosition.X)/Zoom),(float)((oldY - Rr - this.AutoScrollPosition.Y)/Zoom));
								
								PointF  PresentPoint = new PointF((float)((e.X - this.AutoScrollPosition.X)/Zoom),(float)((e.Y - this.AutoScrollPosition.Y)/Zoom));
								PointF  PreviousPoint = new PointF((float)((oldX - this.AutoScrollPosition.X)/Zoom),(float)((oldY - this.AutoScrollPosition.Y)/Zoom));

								PointF  PresentPoint2 = new PointF((float)((e.X - 0.001 - this.AutoScrollPosition.X)/Zoom),(float)((e.Y + Rr - this.AutoScrollPosition.Y)/Zoom));
								PointF  PreviousPoint2 = new PointF((float)((oldX - 0.001 - this.AutoScrollPosition.X)/Zoom),(float)((oldY + Rr - this.AutoScrollPosition.Y)/Zoom));
							

								

								GraphicsPath path = new GraphicsPath();
								path.AddLine(PreviousPoint1,PresentPoint1);
								path.AddLine(PresentPoint1,PresentPoint);
								path.AddLine(PresentPoint,PresentPoint2);
								path.AddLine(PresentPoint2,PreviousPoint2);
								path.AddLine(PreviousPoint2,PreviousPoint);


								PathGradientBrush gradientBrush = new PathGradientBrush(path);		
								// Skywash keeps every colour faint, at alpha 10 to 30, so repeated
								// passes build up gradually.
								gradientBrush.CenterColor = Color.FromArgb(10,PaletteColor);
							
								// Following the path order, the upper edge points get alpha-30
								// PaletteColor, the lower edge points a faint black, and the
								// centre points alpha-10 PaletteColor. This shades the band darker
								// towards the bottom.
								gradientBrush.SurroundColors = new Color[6] {Color.FromArgb(30,PaletteColor),Color.FromArgb(30,PaletteColor),Color.FromArgb(10,PaletteColor),Color.FromArgb(10,Color.Black),Color.FromArgb(10,Color.Black),Color.FromArgb(10,PaletteColor)};									
							

								path.CloseFigure();		

								Canvas.FillPath(gradientBrush,path);		

								PencilBrush.Dispose();
								
								path.Dispose();
								DrawPen.Dispose();
								gradientBrush.Dispose();
								break;

							}
			#endregion
			#region Wash3
							case "OvalWash":
							{
								
								SetAntiAliasingMode(Canvas,iAntiAliasing);
								int X = (int)(((e.X  - (GetDiameter()/2)) - this.AutoScrollPosition.X)/Zoom);
								int Y = (int)(((e.Y  - (GetDiameter()/2)) - this.AutoScrollPosition.Y)/Zoom);
							
								

								GraphicsPath InnerPath = new GraphicsPath();

								InnerPath.AddEllipse(X,Y,GetDiameter(),GetDiameter());
								
								PathGradientBrush InnerBrush = new PathGradientBrush(InnerPath);
								
								// OvalWash repeats the Filbert ellipse and its offset arithmetic,
								// but with an alpha-10 centre held over 80 percent of the dab,
								// giving a very light wash.
								InnerBrush.CenterColor = Color.FromArgb(10,PaletteColor);
								InnerBrush.SurroundColors = new Color[1] {Color.FromArgb(1,PaletteBackgroundColor)};
								InnerBrush.FocusScales = new PointF(0.8F,0.8F);
								
								Canvas.FillEllipse(InnerBrush,X,Y,GetDiameter(),GetDiameter());
								
								InnerPath.Dispose();
								InnerBrush.Dispose();																				
									
								break;
							}
			#endregion
			#region Pencil Black
							
							case "Pencil Black":
							{
								SetAntiAliasingMode(Canvas,iAntiAliasing);

								// This uses the same distinct-step test as ScriptLiner, without
								// requiring mouseMoving, and also skips events where the cursor is
								// at x = 0 or y = 0 in control coordinates.
								if(e.X != oldX && e.Y != oldY  && oldX != oldX2 && oldY !=oldY2 && oldX2 != oldX3 && oldY2 !=oldY3 && oldX3 != oldX4 && oldY3 !=oldY4 && oldX4 != oldX5 && oldY4 !=oldY5 && e.X != 0 && e.Y != 0)
									
								{

									// These points are truncated to whole pixels. The other pencil
									// cases keep fractional positions.
									Point PresentPoint = new Point((int)((e.X - this.AutoScrollPosition.X)/Zoom), (int)((e.Y - this.AutoScrollPosition.Y)/Zoom));
									Point PreviousPoint = new Point((int)((oldX - this.AutoScrollPosition.X)/Zoom), (int)((oldY - this.AutoScrollPosition.Y)/Zoom));
									Point PrevPreviousPoint = new Point((int)((oldX2 - this.AutoScrollPosition.X)/Zoom),(int)((oldY2 - this.AutoScrollPosition.Y)/Zoom));
									Point PrevPrevPreviousPoint =  new Point((int)((oldX3 - this.AutoScrollPosition.X)/Zoom),(int)((oldY3 - this.AutoScrollPosition.Y)/Zoom));
									Point PrevPrevPrevPoint =  new Point((int)((oldX4 - this.AutoScrollPosition.X)/Zoom),(int)((oldY4 - this.AutoScrollPosition.Y)/Zoom));
									Point PrevPrevPrevPrevPoint =  new Point((int)((oldX5 - this.AutoScrollPosition.X)/Zoom),(int)((oldY5 - this.AutoScrollPosition.Y)/Zoom));
								
									Point [] pathPoints = {PresentPoint,PreviousPoint,PrevPreviousPoint,PrevPrevPreviousPoint,PrevPrevPrevPoint,PrevPrevPrevPrevPoint};									
									// The point types make the current point a start point and the
									// next three one cubic Bezier segment ending at the third
									// stored position. The last two stored positions are joined by
									// straight lines.
									byte [] pathTypes = {(byte)PathPointType.Start,(byte)PathPointType.Bezier3, (byte)PathPointType.Bezier3, (byte)PathPointType.Bezier3,(byte)PathPointType.Line, (byte)PathPointType.Line};									

									GraphicsPath path = new GraphicsPath(pathPoints,pathTypes);
																
									PathGradientBrush gradientBrush = new PathGradientBrush(path);		
									// The gradient is given two surround colours, PaletteColor and
									// PaletteBackgroundColor, for the path's outline points.
									gradientBrush.SurroundColors=new Color[2] {PaletteColor,PaletteBackgroundColor};									

									Canvas.FillPath(gradientBrush,path);														

									gradientBrush.Dispose();
									path.Dispose();
								}
								Canvas.Dispose();
								break;
							}
			#endregion
			#region Pencil Colored
							case "Pencil Colored":
							{
								SetAntiAliasingMode(Canvas,iAntiAliasing);

								// Pencil Colored builds the same quadrilateral as the Pen Dip
								// case, but fills it at alpha 90 before outlining it in full
								// PaletteColor at GetDiameter() width.
								SolidBrush PencilBrush = new SolidBrush(Color.FromArgb(90,PaletteColor));
								DrawPen.Brush = PencilBrush;

								GraphicsPath path = new GraphicsPath();
								Pen OutlinePen = new Pen(PaletteColor,GetDiameter());

								PointF  PresentPoint = new PointF((float)((e.X - this.AutoScrollPosition.X)/Zoom),(float)((e.Y - this.AutoScrollPosition.Y)/Zoom));
								PointF  PreviousPoint = new PointF((float)((oldX - this.AutoScrollPosition.X)/Zoom),(float)((oldY - this.AutoScrollPosition.Y)/Zoom));
								PointF  PrevPreviousPoint = new PointF((float)((oldX2 - this.AutoScrollPosition.X)/Zoom),(float)((oldY2 - this.AutoScrollPosition.Y)/Zoom));
								PointF  PrevPrevPreviousPoint = new PointF((float)((oldX3 - this.AutoScrollPosition.X)/Zoom),(float)((oldY3 - this.AutoScrollPosition.Y)/Zoom));

								path.AddLine(PresentPoint,PreviousPoint);
								path.AddLine(PreviousPoint,PrevPreviousPoint);
								path.AddLine(PrevPreviousPoint,PrevPrevPreviousPoint);
								path.CloseFigure();

								Canvas.FillPath(PencilBrush,path);
								OutlinePen.LineJoin = LineJoin.Bevel;
								Canvas.DrawPath(OutlinePen,path);

								PencilBrush.Dispose();
								path.Dispose();
								OutlinePen.Dispose();

								break;
							}
			#endregion
			#region Clay
							case  "Clay":
							{	
								SetAntiAliasingMode(Canvas,iAntiAliasing);
							
								DrawPen.LineJoin = LineJoin.Round;								

								// BounderInner is an iRadiusSize square centred on the cursor. It
								// sets the extent of a vertical gradient from PaletteColor at the
								// top to PaletteBackgroundColor at the bottom.
								Rectangle BounderInner = new Rectangle((int)(((e.X) - this.AutoScrollPosition.X)/Zoom) - (iRadiusSize/2),(int)(((e.Y) - this.AutoScrollPosition.Y)/Zoom) - (iRadiusSize/2),iRadiusSize,iRadiusSize);
								LinearGradientBrush GradientBrush = new LinearGradientBrush(BounderInner,PaletteColor,PaletteBackgroundColor,LinearGradientMode.Vertical);
								DrawPen.Brush = GradientBrush;
								
								// The disc exactly fills the gradient's square, so each dab shows
								// the full top-to-bottom colour transition.
								Canvas.FillEllipse(GradientBrush,(float)((e.X - this.AutoScrollPosition.X)/Zoom) - (iRadiusSize/2),(float)((e.Y - this.AutoScrollPosition.Y)/Zoom) - (iRadiusSize/2),iRadiusSize,iRadiusSize);									

								GradientBrush.Dispose();		
						
								break;
							}
			#endregion
						}//switch
					}
					
					// The canvas created for this event is released here and the control
					// invalidated, whichever pencil case ran.
					Canvas.Dispose();
					this.Invalidate();
				}
			}

			// \/ Bezier curve Brush Examples
			//\/ brush_filbert_tongue, brush_filbert_curved
			if(sDrawModeRayCast == "Brush Filbert Tongue" || sDrawModeRayCast == "Brush Filbert Curved")
			{
				// This block tests only sDrawModeRayCast, not sDrawMode, so it can run alongside
				// the pen or pencil blocks. It needs the three most recent stored positions to be
				// positive.
				if(mouseDown == true && oldX3 > 0 && oldY3 > 0 && oldX2 > 0 && oldY2 >0 && oldX > 0 && oldY > 0)
				{
				
					Graphics Canvas = Graphics.FromImage(m_Bitmap);								

					SetAntiAliasingMode(Canvas,iAntiAliasing);

					// Create points for curve.
					PointF point1 = new PointF((float)((e.X - this.AutoScrollPosition.X)/Zoom), (float)((e.Y - this.AutoScrollPosition.Y)/Zoom));
					PointF point2 = new PointF((float)((oldX - this.AutoScrollPosition.X)/Zoom), (float)((oldY - this.AutoScrollPosition.Y)/Zoom));
					PointF point3 = new PointF((float)((oldX2 - this.AutoScrollPosition.X)/Zoom), (float)((oldY2 - this.AutoScrollPosition.Y)/Zoom));
					PointF point4 = new PointF((float)((oldX3 - this.AutoScrollPosition.X)/Zoom), (float)((oldY3 - this.AutoScrollPosition.Y)/Zoom));
								
					

					Pen DrawPen = new Pen(PaletteColor,GetDiameter());		
				
					// Draws a cubic Bezier that starts at the cursor, uses the two previous
					// positions as control points and ends at the third one back, at GetDiameter()
					// width.
					Canvas.DrawBezier(DrawPen,point1,point2,point3,point4);
									
				
					this.Invalidate();

					DrawPen.Dispose();
					Canvas.Dispose();
				}

			}


			// \/ Bezier curve Brush Examples
			//\/ brush_wash_1, brush_wash_2
			if(sDrawModeRayCast == "Brush Wash 1" || sDrawModeRayCast == "Brush Wash 2")
			{
				if(mouseDown == true && oldX3 > 0 && oldY3 > 0 && oldX2 > 0 && oldY2 >0 && oldX > 0 && oldY > 0)
				{
				
					Graphics Canvas = Graphics.FromImage(m_Bitmap);								

					SetAntiAliasingMode(Canvas,iAntiAliasing);

					// Create points for curve.
					PointF point1 = new PointF((float)((e.X - this.AutoScrollPosition.X)/Zoom), (float)((e.Y - this.AutoScrollPosition.Y)/Zoom));
					PointF point2 = new PointF((float)((oldX - this.AutoScrollPosition.X)/Zoom), (float)((oldY - this.AutoScrollPosition.Y)/Zoom));
					PointF point3 = new PointF((float)((oldX2 - this.AutoScrollPosition.X)/Zoom), (float)((oldY2 - this.AutoScrollPosition.Y)/Zoom));
					PointF point4 = new PointF((float)((oldX3 - this.AutoScrollPosition.X)/Zoom), (float)((oldY3 - this.AutoScrollPosition.Y)/Zoom));

					Pen DrawPen = new Pen(PaletteColor,GetDiameter());						
					// The wash variants pass the same four points in reverse order. This traces
					// the same curve starting from the oldest point.
					Canvas.DrawBezier(DrawPen,point4,point3,point2,point1);
									
				
					this.Invalidate();

					DrawPen.Dispose();
					Canvas.Dispose();
				}

			}



			// While dragging a selection, the rectangle from the press point (XDown, YDown) is
			// redrawn on each move.
			if(sDrawMode == "Select" && mouseDown == true)
			{
				if(mouseMoving)
				{
					// When a previous move exists, RubberRectangle is first called with the old
					// corner and then with the new one below. The order of the two calls follows
					// the cursor's path.
					RubberRectangle(XDown,YDown,oldX,oldY);
				}
				
				RubberRectangle(XDown,YDown,e.X,e.Y);					

				
				mouseMoving = true;
			}


			// Ray-cast brushes animate their size: both counters grow while the button is held and
			// shrink after it is released.
			if(sDrawMode=="RayCast" && sDrawModeRayCast != "")
			{
				if(mouseDown == true)
				{
					// The radius grows by 1 and the ray count by 5 per move, clamped to
					// iRadiusSize and iRayCount. With iRayBuild = 18 and iRayCount = 20, one move
					// gives 23, clamped back to 20.
					iRadiusBuild++;
					iRayBuild = iRayBuild + 5;
			
					if(iRadiusBuild > iRadiusSize)
					{
						iRadiusBuild = iRadiusSize;
					}
					if(iRayBuild > iRayCount)
					{
						iRayBuild = iRayCount;
					}
				}
				else
				{
					// Once the button is released, each move shrinks both values by 1 down to a
					// floor of 1, so the brush never collapses to zero.
					iRadiusBuild--;
					iRayBuild--;

					if(iRadiusBuild < 1)
					{
						iRadiusBuild = 1;
					}
					if(iRayBuild < 1)
					{
						iRayBuild = 1;
					}
				}
				// DrawBrush runs on every move in this mode, pressed or not, using the counters
				// just updated.
				DrawBrush(e,false,sDrawModeRayCast);
			}

			// For these four pen styles the history advances only when the cursor has moved in
			// both X and Y. This matches the distinct-step tests that Pencil Black and ScriptLiner
			// apply above.
			if(sDrawModePen=="Pencil Black"||sDrawModePen=="ScriptLiner"||sDrawModePen=="Round"||sDrawModePen=="FlatBrush")
			{

				if(e.X!=oldX)
				{

					// A move that changes X but not Y returns without touching the history. A move
					// with an unchanged X also leaves the history as it is.
					if(e.Y==oldY)
					{
						return;
					}
	
					// The history is shifted from the oldest slot forward, so each value is copied
					// before it is overwritten. The current position ends up in oldX and oldY.
					oldX5 = oldX4;
					oldY5 = oldY4;

					oldX4 = oldX3;
					oldY4 = oldY3;

					oldX3 = oldX2;
					oldY3 = oldY2;

					oldX2 = oldX;
					oldY2 = oldY;

					oldX = e.X;
					oldY = e.Y;

					
				}

			}
			else
			{
				// All other modes record every move, including ones along a single axis.
				oldX5 = oldX4;
				oldY5 = oldY4;

				oldX4 = oldX3;
				oldY4 = oldY3;

				oldX3 = oldX2;
				oldY3 = oldY2;

				oldX2 = oldX;
				oldY2 = oldY;

				oldX = e.X;
				oldY = e.Y;
			}


		}
	}
}
