-- params:
-- The active download server used least often so far.
SELECT s.* FROM DownloadServers s WHERE s.Active = 1
ORDER BY (SELECT COUNT(*) FROM DownloadServerHistory h WHERE h.DownloadServerID = s.DownloadServerID), s.DownloadServerID
LIMIT 1;
