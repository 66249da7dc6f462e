' Growth plots: columns of the example AppType.
*HEADERS
0	Plot
1	Size
*COLUMNS
0	Age	yrs	0	Stand age	5	0
1	Height	m	1	Top height	6	1
2	Diameter	cm	1	Mean diameter	6	1
3	Volume	m3/ha	0	Total volume	7	1
4	Species			Leading species	8	0
*GROUPS
All Columns	0-4
Size	1-3
View Columns	-1
