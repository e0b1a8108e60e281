/// <summary>
/// Splits a rows-by-columns grid of mesh nodes into overlapping rectangular blocks, builds each
/// block's edge and face topology as a GSolid.Portion, and appends it to a solid. BuildPortions
/// calls PrepareBlocks once to detect collapsed pole rows or columns, possibly transpose the grid,
/// and size the blocks. Each FillNextPortion call then advances a block cursor kept in fields,
/// copies vertices, marks flagged edges, adds pole fans and, when a block spans a whole direction,
/// stitches coincident seams. A static holder exposes one shared engine instance, and a planar
/// measure returns the Euclidean distance between 2D points.
/// </summary>
internal sealed class EngineProvider
{
	/// <summary>
	/// The private constructor means no instances are created; all access goes through the static
	/// members.
	/// </summary>
	private EngineProvider()
	{
	}
	/// <summary>
	/// Created once during type initialization; every static member below delegates to this single
	/// instance.
	/// </summary>
	private static readonly EngineCore engine = new EngineCore(StringLookup.GetString(894808190));
	public static EngineCore GetEngine()
	{
		return engine;
	}
	public static string Invoke(string name, object[] args)
	{
		return engine.InvokeString(name, true, args);
	}
	public static void InvokeVoid(object target, bool flag, object[] args)
	{
		engine.InvokeAction(target, true, flag, args);
	}
}
/// <summary>
/// The grid in nodes is row-major, so node (row, column) is at row * columnCount + column; the
/// fields below form a cursor that FillNextPortion advances one block per call.
/// </summary>
internal sealed class GridPortionBuilder
{
	/// <summary>
	/// Set from the pole flags in PrepareBlocks; a collapsed first row makes startRowOffset 1 so
	/// block rows begin after the pole row.
	/// </summary>
	private int startRowOffset;
	private int startColumnOffset;
	/// <summary>
	/// Local node origin of the block being built; rowEnd and columnEnd are exclusive bounds.
	/// </summary>
	private int rowStart;
	private int columnStart;
	private int rowEnd;
	private int columnEnd;
	private int rowCount;
	private int columnCount;
	/// <summary>
	/// Nodes per block side; neighbouring blocks share one row or column of nodes, so the cursor
	/// moves by blockRows - 1 or blockColumns - 1.
	/// </summary>
	private int blockRows;
	private int blockColumns;
	/// <summary>
	/// Id for the next portion, seeded from the caller's portionId in PrepareBlocks.
	/// </summary>
	private int nextPortionId;
	private int rowBlockCount;
	private int columnBlockCount;
	/// <summary>
	/// Flags bit 1 means the first row collapses to one point, 2 the last row, 4 the first column
	/// and 8 the last column; Points[2], Points[3], Points[0] and Points[1] hold the matching pole
	/// positions.
	/// </summary>
	private PoleData poles;
	/// <summary>
	/// Transpose replaces this reference with a new list, so later reads use the transposed copy
	/// and not the caller's list.
	/// </summary>
	private System.Collections.Generic.List<devDept.Geometry.MNODE> nodes;
	internal GridPortionBuilder(System.Collections.Generic.List<devDept.Geometry.MNODE> nodes)
	{
		this.nodes = nodes;
		this.startRowOffset = 0;
		this.startColumnOffset = 0;
		this.rowStart = 0;
		this.columnStart = 0;
		this.rowEnd = 0;
		this.columnEnd = 0;
		this.rowCount = 0;
		this.columnCount = 0;
		this.blockRows = 0;
		this.blockColumns = 0;
		this.nextPortionId = 0;
		this.rowBlockCount = 0;
		this.columnBlockCount = 0;
		this.poles = new PoleData();
	}
	/// <summary>
	/// Returns the number of portions added, or 0 as soon as one portion fails to fill, validate or
	/// be added; portionId has already been advanced by the full count at that point.
	/// </summary>
	internal int BuildPortions(devDept.Geometry.Entities.GSolid solid, ref int portionId, int rows, int columns, double unused, double tolerance)
	{
		// Must run first: it sets the grid size, pole flags, block size and cursor that
		// FillNextPortion reads.
		int portionCount = this.PrepareBlocks(rows, columns, ref portionId, true);
		for (int i = 0; i < portionCount; i++)
		{
			devDept.Geometry.Entities.GSolid.Portion portion = new devDept.Geometry.Entities.GSolid.Portion();
			if (!this.FillNextPortion(portion, tolerance))
			{
				return 0;
			}
			if (!SolidBooleanOps.ValidatePortion(portion))
			{
				return 0;
			}
			if (!SolidBooleanOps.AddPortionToSolid(portion, solid))
			{
				return 0;
			}
		}
		return portionCount;
	}
	/// <summary>
	/// Builds the next block left to right, then top to bottom, and returns false once the cursor
	/// has passed the last block row.
	/// </summary>
	private bool FillNextPortion(devDept.Geometry.Entities.GSolid.Portion portion, double tolerance)
	{
		// A column cursor at the last column means the row of blocks is done, so it wraps to the
		// next block row. Example: rowCount 10, blockRows 6 gives blocks over rows 0-5, then 5-9.
		if (this.columnStart >= this.columnCount - 1)
		{
			this.rowStart = this.rowStart + this.blockRows - 1;
			this.columnStart = this.startColumnOffset;
			if (this.rowStart >= this.rowCount - 1)
			{
				return false;
			}
		}
		if (this.columnCount == this.blockColumns)
		{
			this.columnBlockCount = 1;
		}
		else
		{
			// Example: columnCount 20, blockColumns 8 gives 20 / 7 = 2; two blocks cover only 2 *
			// 8 - 1 = 15 columns, so the count becomes 3, starting at 0, 7 and 14.
			this.columnBlockCount = this.columnCount / (this.blockColumns - 1);
			if (this.columnCount > this.columnBlockCount * this.blockColumns - (this.columnBlockCount - 1))
			{
				this.columnBlockCount++;
			}
		}
		portion.Id = this.nextPortionId++;
		// A block that fits ends blockRows later. Otherwise it runs to the grid edge, except that
		// a collapsed last row is left out because AddEndPoleFan replaces it with a single pole
		// vertex. Columns follow the same rule with bit 8.
		if (this.rowStart + this.blockRows < this.rowCount)
		{
			this.rowEnd = this.rowStart + this.blockRows;
		}
		else if ((this.poles.Flags & 2) > 0)
		{
			this.rowEnd = this.rowCount - 1;
		}
		else
		{
			this.rowEnd = this.rowCount;
		}
		if (this.columnStart + this.blockColumns < this.columnCount)
		{
			this.columnEnd = this.columnStart + this.blockColumns;
		}
		else if ((this.poles.Flags & 8) > 0)
		{
			this.columnEnd = this.columnCount - 1;
		}
		else
		{
			this.columnEnd = this.columnCount;
		}
		int portionRows = this.rowEnd - this.rowStart;
		int portionColumns = this.columnEnd - this.columnStart;
		// Builds the edge and face links first; the edge index formulas in the loop below depend
		// on its numbering.
		this.BuildGridTopology(portion, portionRows, portionColumns);
		int vertexIndex = 0;
		for (int row = this.rowStart; row < this.rowEnd; row++)
		{
			int rowOffset = row * this.columnCount + this.columnStart;
			int column = this.columnStart;
			while (column < this.columnEnd)
			{
				devDept.Geometry.MNODE node = this.nodes[rowOffset + (column - this.columnStart)];
				portion._vertices[vertexIndex] = new devDept.Geometry.Point3D(node.X, node.Y, node.Z);
				// Nonzero num carries per-node edge marks. Bit 16384 marks the edge to the next
				// row and bit 32768 the edge to the next column, and each match sets bit 1 on that
				// edge's Type.
				if (node.num > 0 || node.num < 0)
				{
					if (column == this.columnEnd - 1)
					{
						if (row != this.rowEnd - 1 && ((node.num & 16384) > 0 || (node.num & 16384) < 0))
						{
							// In each block row, local column c owns edge 2c + 1 (down) and 2c + 2
							// (right), and rows are 2 * portionColumns - 1 edges apart. Example: 4
							// columns, local row 1, column 2 gives down edge 5 + 7 = 12 and right
							// edge 13.
							int edgeIndex = (column - this.columnStart + 1) * 2 - 1 + (2 * portionColumns - 1) * (row - this.rowStart);
							portion.edgeDatas[edgeIndex].Type |= 1;
						}
					}
					else if (row != this.rowEnd - 1)
					{
						if ((node.num & 32768) > 0 || (node.num & 32768) < 0)
						{
							int edgeIndex = (column - this.columnStart + 1) * 2 + (2 * portionColumns - 1) * (row - this.rowStart);
							portion.edgeDatas[edgeIndex].Type |= 1;
						}
						if ((node.num & 16384) > 0 || (node.num & 16384) < 0)
						{
							int edgeIndex = (column - this.columnStart + 1) * 2 - 1 + (2 * portionColumns - 1) * (row - this.rowStart);
							portion.edgeDatas[edgeIndex].Type |= 1;
						}
					}
					else if ((node.num & 32768) > 0 || (node.num & 32768) < 0)
					{
						// The last block row has only rightward edges, numbered c + 1 after all
						// earlier rows.
						int edgeIndex = column - this.columnStart + 1 + (2 * portionColumns - 1) * (row - this.rowStart);
						portion.edgeDatas[edgeIndex].Type |= 1;
					}
				}
				column++;
				vertexIndex++;
			}
		}
		// Fixed before the fans so each pole vertex is appended after the grid vertices.
		portion.vertexCount = vertexIndex;
		int poleFlags = 0;
		// A start fan is added only when the block begins at row 1, the row right after a
		// collapsed first row. An end fan is added only when the block stops just before a
		// collapsed last row.
		if (this.rowStart == 1 && (this.poles.Flags & 1) > 0)
		{
			poleFlags = 1;
			this.AddStartPoleFan(portion, portionRows, portionColumns, true);
		}
		if (this.rowEnd == this.rowCount - 1 && (this.poles.Flags & 2) > 0)
		{
			poleFlags |= 2;
			this.AddEndPoleFan(portion, portionRows, portionColumns, true);
		}
		// Seams can close only when a block spans all rows or all columns. When CloseSeams reports
		// a closed seam, compaction drops the edges and vertices it detached.
		if (this.rowCount == this.blockRows || this.columnCount == this.blockColumns)
		{
			if (this.CloseSeams(portion, portionRows, portionColumns, poleFlags, tolerance))
			{
				if (!SolidBooleanOps.CompactEdges(portion))
				{
					return false;
				}
				SolidBooleanOps.CompactVertices(portion);
			}
		}
		// Moves by blockColumns - 1 so the next block reuses this block's last column.
		this.columnStart = this.columnStart + this.blockColumns - 1;
		return true;
	}
	/// <summary>
	/// Merges the opposite boundaries of a block whose first and last rows, or first and last
	/// columns, coincide within tolerance. It returns true when at least one seam was closed, and
	/// always returns true for a single-row block.
	/// </summary>
	private bool CloseSeams(devDept.Geometry.Entities.GSolid.Portion portion, int rows, int columns, int poleFlags, double tolerance)
	{
		int columnSeamOpen = 0;
		int rowSeamOpen = 0;
		int source;
		int target;
		int lastEdge;
		if (rows == 1)
		{
			// A single row is a polyline; if its ends coincide, the last edge is redirected to end
			// at vertex 0.
			if (LoopTopology.PointsCoincide(portion._vertices[0], portion._vertices[columns - 1], tolerance))
			{
				portion.edgeDatas[columns - 1].EndVertex = 0;
				lastEdge = columns - 1;
				if ((poleFlags & 1) > 0)
				{
					source = 2 * columns - 1;
					target = columns;
					portion.edgeDatas[target].PreviousFace = portion.edgeDatas[source].PreviousFace;
					portion.edgeDatas[target].PreviousEdge = portion.edgeDatas[source].PreviousEdge;
					portion.edgeDatas[source].PreviousEdge = 0;
					portion.edgeDatas[source].PreviousFace = 0;
					source--;
					portion.edgeDatas[source].NextEdge = -target;
					lastEdge += columns;
				}
				if ((poleFlags & 2) > 0)
				{
					source = lastEdge + columns;
					target = lastEdge + 1;
					portion.edgeDatas[target].NextFace = portion.edgeDatas[source].NextFace;
					portion.edgeDatas[target].NextEdge = portion.edgeDatas[source].NextEdge;
					portion.edgeDatas[source].NextEdge = 0;
					portion.edgeDatas[source].NextFace = 0;
					source = columns - 1;
					portion.edgeDatas[source].NextEdge = target;
				}
			}
			return true;
		}
		// One differing vertex pair leaves the whole seam open.
		for (int i = 0; i < columns; i++)
		{
			if (!LoopTopology.PointsCoincide(portion._vertices[i], portion._vertices[(rows - 1) * columns + i], tolerance))
			{
				rowSeamOpen = 1;
				break;
			}
		}
		for (int i = 0; i < rows; i++)
		{
			if (!LoopTopology.PointsCoincide(portion._vertices[i * columns], portion._vertices[(i + 1) * columns - 1], tolerance))
			{
				columnSeamOpen = 1;
				break;
			}
		}
		// Index of the last grid edge from BuildGridTopology; fan edges follow it. Example: 5
		// columns, 3 rows gives 9 * 2 + 4 = 22, so a start fan uses edges 23 to 27.
		lastEdge = (2 * columns - 1) * (rows - 1) + columns - 1;
		if (rowSeamOpen == 0)
		{
			// Each top-row horizontal edge 2i takes over the face links of the matching bottom-row
			// edge, which is detached. The vertical edges above the bottom row are then rerouted
			// to end on the top-row vertices.
			for (int i = 1; i < columns; i++)
			{
				source = (2 * columns - 1) * (rows - 1) + i;
				portion.edgeDatas[i * 2].PreviousFace = portion.edgeDatas[source].PreviousFace;
				portion.edgeDatas[i * 2].PreviousEdge = portion.edgeDatas[source].PreviousEdge;
				portion.edgeDatas[source].PreviousEdge = 0;
				portion.edgeDatas[source].PreviousFace = 0;
				target = (2 * columns - 1) * (rows - 2) + 2 * i + 1;
				portion.edgeDatas[target].NextEdge = -2 * i;
				portion.edgeDatas[target].EndVertex = portion.edgeDatas[i * 2].EndVertex;
				portion.edgeDatas[target - 2].EndVertex = portion.edgeDatas[i * 2].BeginVertex;
			}
		}
		if (columnSeamOpen == 0)
		{
			for (int i = 1; i < rows; i++)
			{
				// source is the last vertical edge of row i - 1 and target the first; target
				// inherits source's next-face side and source is detached.
				source = (2 * columns - 1) * i;
				target = (2 * columns - 1) * (i - 1) + 1;
				portion.edgeDatas[target].NextFace = portion.edgeDatas[source].NextFace;
				portion.edgeDatas[target].NextEdge = portion.edgeDatas[source].NextEdge;
				portion.edgeDatas[source].NextEdge = 0;
				portion.edgeDatas[source].NextFace = 0;
				portion.edgeDatas[source - 1].NextEdge = target;
				portion.edgeDatas[source - 1].EndVertex = portion.edgeDatas[target].BeginVertex;
				source = System.Math.Abs(portion.edgeDatas[target].NextEdge);
				portion.edgeDatas[source].EndVertex = portion.edgeDatas[target].EndVertex;
			}
			// Closing the column seam also joins the first and last fan edges, so the fan's face
			// links move the same way the grid's do.
			if ((poleFlags & 1) > 0)
			{
				source = lastEdge + columns;
				target = lastEdge + 1;
				portion.edgeDatas[target].PreviousFace = portion.edgeDatas[source].PreviousFace;
				portion.edgeDatas[target].PreviousEdge = portion.edgeDatas[source].PreviousEdge;
				portion.edgeDatas[source].PreviousEdge = 0;
				portion.edgeDatas[source].PreviousFace = 0;
				source--;
				portion.edgeDatas[source].NextEdge = -target;
				lastEdge += columns;
			}
			if ((poleFlags & 2) > 0)
			{
				source = lastEdge + columns;
				target = lastEdge + 1;
				portion.edgeDatas[target].NextFace = portion.edgeDatas[source].NextFace;
				portion.edgeDatas[target].NextEdge = portion.edgeDatas[source].NextEdge;
				portion.edgeDatas[source].NextEdge = 0;
				portion.edgeDatas[source].NextFace = 0;
				source = (2 * columns - 1) * (rows - 1) + columns - 1;
				portion.edgeDatas[source].NextEdge = target;
			}
			return true;
		}
		if (rowSeamOpen == 0)
		{
			return true;
		}
		return false;
	}
	/// <summary>
	/// Appends the pole vertex Points[2] and one edge from each first-row vertex to it, giving one
	/// triangular face per pair of neighbouring vertices. Marks are read from the collapsed row 0
	/// of the full grid, starting at columnStart.
	/// </summary>
	private void AddStartPoleFan(devDept.Geometry.Entities.GSolid.Portion portion, int rows, int columns, bool quadCells)
	{
		int poleVertex = portion.vertexCount;
		portion.vertexCount++;
		if (portion._vertices[poleVertex] == null)
		{
			portion._vertices[poleVertex] = new devDept.Geometry.Point3D();
		}
		portion._vertices[poleVertex].X = this.poles.Points[2].X;
		portion._vertices[poleVertex].Y = this.poles.Points[2].Y;
		portion._vertices[poleVertex].Z = this.poles.Points[2].Z;
		int step;
		int sideEdge;
		// sideEdge walks the first-row horizontal edges; their spacing is 1 for a single row, 2
		// for the quad layout and 3 otherwise.
		if (rows == 1)
		{
			sideEdge = 1;
			step = 1;
		}
		else if (quadCells)
		{
			sideEdge = 2;
			step = 2;
		}
		else
		{
			sideEdge = 3;
			step = 3;
		}
		int firstEdge = portion.edgeCount;
		int vertex = 0;
		portion.faceCount = portion.faceCount + 1;
		int face = portion.faceCount;
		int nodeIndex = this.columnStart;
		for (int i = 1; i < columns; i++)
		{
			portion.edgeCount = portion.edgeCount + 1;
			int edge = portion.edgeCount;
			portion.edgeDatas[edge].BeginVertex = vertex;
			portion.edgeDatas[edge].EndVertex = poleVertex;
			portion.edgeDatas[edge].NextEdge = -(edge + 1);
			portion.edgeDatas[edge].NextFace = face;
			portion.edgeDatas[edge].PreviousEdge = -(sideEdge - step);
			portion.edgeDatas[edge].PreviousFace = face - 1;
			devDept.Geometry.MNODE node = this.nodes[nodeIndex++];
			portion.edgeDatas[edge].Type = 0;
			if ((node.num & 16384) > 0 || (node.num & 16384) < 0)
			{
				portion.edgeDatas[edge].Type |= 1;
			}
			else
			{
				portion.edgeDatas[edge].Type |= 4;
			}
			portion.edgeDatas[sideEdge].PreviousEdge = edge;
			portion.edgeDatas[sideEdge].PreviousFace = face;
			portion.faces[face].FirstContour = face;
			portion.faces[face].FaceLabel = 0;
			portion.cycles[face].NextContour = 0;
			portion.cycles[face].FirstEdge = edge;
			vertex++;
			sideEdge += step;
			face++;
		}
		// The first fan edge borders only one fan face, so the links its first iteration set to
		// the preceding face are cleared.
		portion.edgeDatas[firstEdge + 1].PreviousEdge = 0;
		portion.edgeDatas[firstEdge + 1].PreviousFace = 0;
		// The closing fan edge borders only the last fan face, so its next side stays empty.
		portion.edgeCount = portion.edgeCount + 1;
		int lastEdge = portion.edgeCount;
		portion.edgeDatas[lastEdge].BeginVertex = vertex;
		portion.edgeDatas[lastEdge].EndVertex = poleVertex;
		portion.edgeDatas[lastEdge].NextEdge = 0;
		portion.edgeDatas[lastEdge].NextFace = 0;
		devDept.Geometry.MNODE lastNode = this.nodes[nodeIndex];
		portion.edgeDatas[lastEdge].Type = 0;
		if ((lastNode.num & 16384) > 0 || (lastNode.num & 16384) < 0)
		{
			portion.edgeDatas[lastEdge].Type |= 1;
		}
		else
		{
			portion.edgeDatas[lastEdge].Type |= 4;
		}
		portion.edgeDatas[lastEdge].PreviousEdge = -(sideEdge - step);
		portion.edgeDatas[lastEdge].PreviousFace = face - 1;
		portion.faceCount = face - 1;
		portion.contourCount = face - 1;
	}
	/// <summary>
	/// Mirrors AddStartPoleFan for the bottom row: it appends Points[3], reads marks from the
	/// grid's last row, and starts each face cycle at the negated fan edge so the cycle runs the
	/// other way.
	/// </summary>
	private void AddEndPoleFan(devDept.Geometry.Entities.GSolid.Portion portion, int rows, int columns, bool quadCells)
	{
		int poleVertex = portion.vertexCount;
		portion.vertexCount++;
		if (portion._vertices[poleVertex] == null)
		{
			portion._vertices[poleVertex] = new devDept.Geometry.Point3D();
		}
		portion._vertices[poleVertex].X = this.poles.Points[3].X;
		portion._vertices[poleVertex].Y = this.poles.Points[3].Y;
		portion._vertices[poleVertex].Z = this.poles.Points[3].Z;
		int rowStride;
		if (quadCells)
		{
			rowStride = (columns - 1) * 2 + 1;
		}
		else
		{
			rowStride = (columns - 1) * 3 + 1;
		}
		// First horizontal edge of the block's last row; the fan walks it one edge at a time.
		int sideEdge = (rows - 1) * rowStride + 1;
		int firstEdge = portion.edgeCount;
		int vertex = columns * (rows - 1);
		portion.faceCount = portion.faceCount + 1;
		int face = portion.faceCount;
		int nodeIndex = (this.rowCount - 1) * this.columnCount + this.columnStart;
		for (int i = 1; i < columns; i++)
		{
			portion.edgeCount = portion.edgeCount + 1;
			int edge = portion.edgeCount;
			portion.edgeDatas[edge].BeginVertex = vertex;
			portion.edgeDatas[edge].EndVertex = poleVertex;
			portion.edgeDatas[edge].NextEdge = -(edge - 1);
			portion.edgeDatas[edge].NextFace = face - 1;
			portion.edgeDatas[edge].PreviousEdge = sideEdge;
			portion.edgeDatas[edge].PreviousFace = face;
			devDept.Geometry.MNODE node = this.nodes[nodeIndex++];
			portion.edgeDatas[edge].Type = 0;
			if ((node.num & 16384) > 0 || (node.num & 16384) < 0)
			{
				portion.edgeDatas[edge].Type |= 1;
			}
			else
			{
				portion.edgeDatas[edge].Type |= 4;
			}
			portion.edgeDatas[sideEdge].NextEdge = edge + 1;
			portion.edgeDatas[sideEdge].NextFace = face;
			portion.faces[face].FirstContour = face;
			portion.faces[face].FaceLabel = 0;
			portion.cycles[face].NextContour = 0;
			portion.cycles[face].FirstEdge = -edge;
			vertex++;
			sideEdge++;
			face++;
		}
		// The first fan edge has no face on its next side, so those links are cleared.
		portion.edgeDatas[firstEdge + 1].NextEdge = 0;
		portion.edgeDatas[firstEdge + 1].NextFace = 0;
		portion.edgeCount = portion.edgeCount + 1;
		int lastEdge = portion.edgeCount;
		portion.edgeDatas[lastEdge].BeginVertex = vertex;
		portion.edgeDatas[lastEdge].EndVertex = poleVertex;
		portion.edgeDatas[lastEdge].PreviousEdge = 0;
		portion.edgeDatas[lastEdge].PreviousFace = 0;
		portion.edgeDatas[lastEdge].NextEdge = -(lastEdge - 1);
		portion.edgeDatas[lastEdge].NextFace = face - 1;
		devDept.Geometry.MNODE lastNode = this.nodes[nodeIndex];
		portion.edgeDatas[lastEdge].Type = 0;
		if ((lastNode.num & 16384) > 0 || (lastNode.num & 16384) < 0)
		{
			portion.edgeDatas[lastEdge].Type |= 1;
		}
		else
		{
			portion.edgeDatas[lastEdge].Type |= 4;
		}
		portion.faceCount = face - 1;
		portion.contourCount = face - 1;
	}
	/// <summary>
	/// Edges are numbered from 1, vertices and faces from 0 and 1, and a negative edge index means
	/// the edge is used in reverse. Example: 3 columns, 2 rows gives edges 1 to 5 in the first row,
	/// 6 and 7 along the bottom, 7 edges and 2 faces.
	/// </summary>
	private void BuildGridTopology(devDept.Geometry.Entities.GSolid.Portion portion, int rows, int columns)
	{
		int edge = 1;
		int vertex = 0;
		int face = 1;
		if (rows == 1)
		{
			// A single row has no faces, only a chain of unlinked edges.
			for (int i = 1; i < columns; i++)
			{
				portion.edgeDatas[edge].BeginVertex = vertex;
				portion.edgeDatas[edge].EndVertex = vertex + 1;
				portion.edgeDatas[edge].NextEdge = 0;
				portion.edgeDatas[edge].PreviousEdge = 0;
				portion.edgeDatas[edge].NextFace = 0;
				portion.edgeDatas[edge].PreviousFace = 0;
				portion.edgeDatas[edge].Type = 4;
				edge++;
				vertex++;
			}
			portion.edgeCount = edge - 1;
			portion.faceCount = 0;
			portion.contourCount = 0;
		}
		else
		{
			for (int row = 1; row < rows; row++)
			{
				int rowFirstEdge = edge;
				for (int i = 1; i < columns; i++)
				{
					portion.edgeDatas[edge].BeginVertex = vertex;
					portion.edgeDatas[edge].EndVertex = vertex + columns;
					// Each cell adds a down edge and a right edge, and its face cycle starts at
					// the right edge.
					portion.edgeDatas[edge].NextEdge = -(edge + (columns - 1) * 2);
					portion.edgeDatas[edge].PreviousEdge = edge + 1;
					portion.edgeDatas[edge].NextFace = face - 1;
					portion.edgeDatas[edge].PreviousFace = face;
					portion.edgeDatas[edge].Type = 4;
					portion.edgeDatas[edge + 1].BeginVertex = vertex;
					portion.edgeDatas[edge + 1].EndVertex = vertex + 1;
					portion.edgeDatas[edge + 1].NextEdge = edge + 2;
					portion.edgeDatas[edge + 1].PreviousEdge = -(edge - 2 * (columns - 1) - 1);
					portion.edgeDatas[edge + 1].NextFace = face;
					portion.edgeDatas[edge + 1].PreviousFace = face - columns + 1;
					portion.edgeDatas[edge + 1].Type = 4;
					portion.faces[face].FirstContour = face;
					portion.faces[face].FaceLabel = 0;
					portion.cycles[face].NextContour = 0;
					portion.cycles[face].FirstEdge = edge + 1;
					edge += 2;
					vertex++;
					face++;
				}
				portion.edgeDatas[edge].BeginVertex = vertex;
				portion.edgeDatas[edge].EndVertex = vertex + columns;
				portion.edgeDatas[edge].NextEdge = -(edge + 2 * (columns - 1));
				portion.edgeDatas[edge].NextFace = face - 1;
				portion.edgeDatas[edge].PreviousEdge = 0;
				portion.edgeDatas[edge].PreviousFace = 0;
				portion.edgeDatas[edge].Type = 4;
				// The first down edge of a row lies on the block boundary, so its next side is
				// emptied.
				portion.edgeDatas[rowFirstEdge].NextEdge = 0;
				portion.edgeDatas[rowFirstEdge].NextFace = 0;
				edge++;
				vertex++;
			}
			for (int i = 1; i < columns; i++)
			{
				portion.edgeDatas[edge].BeginVertex = vertex;
				portion.edgeDatas[edge].EndVertex = vertex + 1;
				portion.edgeDatas[edge].NextEdge = 0;
				portion.edgeDatas[edge].PreviousEdge = -(edge - i - 2 * (columns - 1) + 2 * (i - 1));
				portion.edgeDatas[edge].NextFace = 0;
				portion.edgeDatas[edge].PreviousFace = face - columns + i;
				portion.edgeDatas[edge].Type = 4;
				portion.edgeDatas[edge - i - 2 * (columns - 1) + 2 * i].NextEdge = -edge;
				edge++;
				vertex++;
			}
			portion.edgeCount = edge - 1;
			portion.faceCount = face - 1;
			portion.contourCount = face - 1;
			// Top-row right edges lie on the boundary, so their previous side is emptied after all
			// links are set.
			for (int i = 1; i < columns; i++)
			{
				edge = i * 2;
				portion.edgeDatas[edge].PreviousEdge = 0;
				portion.edgeDatas[edge].PreviousFace = 0;
			}
		}
	}
	/// <summary>
	/// Returns the number of blocks and reserves that many ids by advancing portionId.
	/// </summary>
	private int PrepareBlocks(int rows, int columns, ref int portionId, bool quadCells)
	{
		this.columnCount = columns;
		this.rowCount = rows;
		this.DetectPoles(this.rowCount, this.columnCount);
		// A collapsed column is turned into a collapsed row by transposing, then the poles are
		// detected again on the new layout.
		if ((this.poles.Flags & 4) > 0 || (this.poles.Flags & 8) > 0)
		{
			if (!this.Transpose(ref this.rowCount, ref this.columnCount))
			{
				return 0;
			}
			this.DetectPoles(this.rowCount, this.columnCount);
		}
		this.startColumnOffset = this.poles.Flags & 4;
		this.startRowOffset = this.poles.Flags & 1;
		this.rowStart = this.startRowOffset;
		this.columnStart = this.startColumnOffset;
		int fitRows = this.rowCount - this.startRowOffset;
		int fitColumns = this.columnCount - this.startColumnOffset;
		this.FitBlockSize(ref fitRows, ref fitColumns, quadCells);
		this.blockRows = fitRows;
		this.blockColumns = fitColumns;
		if (this.columnCount - this.startColumnOffset == this.blockColumns)
		{
			this.columnBlockCount = 1;
		}
		else
		{
			// Example for rows: rowCount 20, offset 1, blockRows 8 gives 20 / 7 = 2. Those cover
			// 16 rows, fewer than 20, so 3 blocks are used, over rows 1-8, 8-15 and 15-19.
			this.columnBlockCount = this.columnCount / (this.blockColumns - 1);
			if (this.columnCount > this.columnBlockCount * this.blockColumns - (this.columnBlockCount - 1))
			{
				this.columnBlockCount++;
			}
		}
		if (this.rowCount - this.startRowOffset == this.blockRows)
		{
			this.rowBlockCount = 1;
		}
		else
		{
			this.rowBlockCount = this.rowCount / (this.blockRows - 1);
			if (this.rowCount > this.rowBlockCount * this.blockRows - (this.rowBlockCount - 1) + this.startRowOffset)
			{
				this.rowBlockCount++;
			}
		}
		int portionCount = this.columnBlockCount * this.rowBlockCount;
		this.nextPortionId = portionId;
		portionId += portionCount;
		return portionCount;
	}
	/// <summary>
	/// Compares end nodes with ==: the first two nodes (first row), node 0 with the first node of
	/// row 1 (first column), the last two nodes (last row), and the last node with the end of the
	/// row before it (last column).
	/// </summary>
	private void DetectPoles(int rows, int columns)
	{
		this.poles.Flags = 0;
		devDept.Geometry.MNODE first = this.nodes[0];
		devDept.Geometry.MNODE second = this.nodes[1];
		if (first == second)
		{
			this.poles.Flags |= 1;
			this.poles.Points[2].X = first.X;
			this.poles.Points[2].Y = first.Y;
			this.poles.Points[2].Z = first.Z;
		}
		second = this.nodes[columns];
		if (first == second)
		{
			this.poles.Flags |= 4;
			this.poles.Points[0].X = first.X;
			this.poles.Points[0].Y = first.Y;
			this.poles.Points[0].Z = first.Z;
		}
		second = this.nodes[columns * rows - 2];
		first = this.nodes[columns * rows - 1];
		if (first == second)
		{
			this.poles.Flags |= 2;
			this.poles.Points[3].X = first.X;
			this.poles.Points[3].Y = first.Y;
			this.poles.Points[3].Z = first.Z;
		}
		second = this.nodes[columns * (rows - 1) - 1];
		if (first == second)
		{
			this.poles.Flags |= 8;
			this.poles.Points[1].X = first.X;
			this.poles.Points[1].Y = first.Y;
			this.poles.Points[1].Z = first.Z;
		}
	}
	/// <summary>
	/// Builds a column-major copy so former column i becomes row i, then swaps the counts; it
	/// always returns true.
	/// </summary>
	private bool Transpose(ref int rows, ref int columns)
	{
		System.Collections.Generic.List<devDept.Geometry.MNODE> transposed = new System.Collections.Generic.List<devDept.Geometry.MNODE>();
		for (int i = 0; i < columns; i++)
		{
			for (int j = 0; j < rows; j++)
			{
				int index = j * columns + i;
				devDept.Geometry.MNODE item = this.nodes[index];
				transposed.Add(item);
			}
		}
		this.nodes = transposed;
		int swap = rows;
		rows = columns;
		columns = swap;
		return true;
	}
	/// <summary>
	/// Shrinks the block until it fits 125 vertices, 400 edges and 202 faces. It halves the longer
	/// side with n / 2 + 1 so the halves share a line. Example, quad: 20 by 20 becomes 20 by 11,
	/// then 11 by 11 with 121 vertices.
	/// </summary>
	private void FitBlockSize(ref int rows, ref int columns, bool quadCells)
	{
		int vertices = rows * columns;
		int edges;
		int faces;
		if (quadCells)
		{
			edges = 2 * rows * columns - 2 * rows - columns;
			faces = (rows - 1) * (columns - 1);
		}
		else
		{
			edges = 3 * rows * columns - 2 * rows - columns;
			faces = 2 * (rows - 1) * (columns - 1);
		}
		while (vertices > 125 || edges > 400 || faces > 202)
		{
			if (rows > columns)
			{
				rows = rows / 2 + 1;
			}
			else
			{
				columns = columns / 2 + 1;
			}
			vertices = rows * columns;
			if (quadCells)
			{
				edges = 2 * rows * columns - 2 * rows - columns;
				faces = (rows - 1) * (columns - 1);
			}
			else
			{
				edges = 3 * rows * columns - 2 * rows - columns;
				faces = 2 * (rows - 1) * (columns - 1);
			}
		}
	}
}
/// <summary>
/// Distance is the straight-line distance between 2D points, and each evaluator created here is a
/// planar one that reuses this measure.
/// </summary>
internal sealed class EuclideanPlanarMeasure : IGeometryProvider
{
	public EuclideanPlanarMeasure()
	{
	}
	public override double Measure(devDept.Geometry.Point2D first, devDept.Geometry.Point2D second)
	{
		return first.DistanceTo(second);
	}
	public override MeshEvaluator CreateFor(System.Collections.Generic.List<GridPoint> points)
	{
		return new PlanarMeshEvaluator(points, this);
	}
}
