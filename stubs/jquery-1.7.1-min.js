/* Placeholder for jQuery 1.7.1, which cannot be had here. PrepareOutFolder copies this file from
   INPUT into each run folder; nothing in the program reads it. Put the real file in its place to
   use it with the HTML schedule charts. */
